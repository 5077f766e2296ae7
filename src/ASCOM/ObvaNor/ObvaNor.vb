Imports ASCOM.Astrometry
Imports ASCOM.DriverAccess
Imports ASCOM.Utilities
Imports MaxIm
Imports System.Runtime
Imports System.Timers

Namespace ASCOM.ObvaNor
End Namespace

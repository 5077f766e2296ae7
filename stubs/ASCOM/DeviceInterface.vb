' Stand-in for the ASCOM Platform's DeviceInterface: the side of the pier a German mount stands on.
Namespace ASCOM.DeviceInterface
Public Enum PierSide
    pierUnknown = -1
    pierEast = 0
    pierWest = 1
End Enum
End Namespace

' Stand-in for the ASCOM Platform's DriverAccess.Telescope: no driver can be loaded here, so it
' simulates one German equatorial mount at a fixed site, under the simulator's ID.
Namespace ASCOM.DriverAccess
Public Class Telescope
    Implements IDisposable

    Const SimulatorID As String = "ASCOM.Simulator.Telescope"
    Const SlewSeconds As Double = 3
    Const Rad As Double = Math.PI / 180
    Private ReadOnly Utils As New Astrometry.AstroUtils.AstroUtils()
    Private RA, Dec As Double                       'where the mount points; parked on the pole
    Private TargetRA, TargetDec As Double
    Private SlewEnd As Date
    Private SlewPending As Boolean
    Private StopTime As Double                      'sidereal time when the tracking stopped
    Private TrackingOn As Boolean

    ''' <summary>
    ''' Stands in for the chooser: the ID is typed, the current one or the simulator's offered;
    ''' Cancel gives "".
    ''' </summary>
    Public Shared Function Choose(TelescopeID As String) As String
        Return InputBox("ID del driver ASCOM del telescopio:", "Selezione del telescopio", If(TelescopeID <> "", TelescopeID, SimulatorID))
    End Function

    Public Sub New(TelescopeID As String)
        If TelescopeID <> SimulatorID Then Throw New ArgumentException("Il driver del telescopio " & TelescopeID & " non è registrato")
        RA = SiderealTime
        Dec = 90
        StopTime = SiderealTime
    End Sub

    Public Property Connected As Boolean
    Public ReadOnly Property SiteLatitude As Double = 45
    Public ReadOnly Property SiteLongitude As Double = 9
    Public ReadOnly Property SiteElevation As Double = 100
    Public ReadOnly Property AtPark As Boolean = True

    Public Sub Unpark()
        _AtPark = False
    End Sub

    Public Property Tracking As Boolean
        Get
            Return TrackingOn
        End Get
        Set(value As Boolean)
            RA = RightAscension                     'the position at the change stays the start
            StopTime = SiderealTime
            TrackingOn = value
        End Set
    End Property

    Public ReadOnly Property SiderealTime As Double
        Get
            Return Astrometry.Transform.Transform.LocalSiderealTime(SiteLongitude)
        End Get
    End Property

    Public ReadOnly Property Slewing As Boolean
        Get
            Return Date.UtcNow < SlewEnd
        End Get
    End Property

    ''' <summary>
    ''' The mount leaves at once and stands on the target once the slew time is over.
    ''' </summary>
    Public Sub SlewToCoordinatesAsync(RightAscension As Double, Declination As Double)
        TargetRA = RightAscension
        TargetDec = Declination
        SlewEnd = Date.UtcNow.AddSeconds(SlewSeconds)
        SlewPending = True
    End Sub

    Public ReadOnly Property RightAscension As Double
        Get
            Arrive()
            If TrackingOn Then Return RA
            Return Utils.ConditionRA(RA + SiderealTime - StopTime)
        End Get
    End Property

    Public ReadOnly Property Declination As Double
        Get
            Arrive()
            Return Dec
        End Get
    End Property

    Public ReadOnly Property SideOfPier As DeviceInterface.PierSide
        Get
            Return If(Utils.ConditionHA(SiderealTime - RightAscension) >= 0, DeviceInterface.PierSide.pierEast, DeviceInterface.PierSide.pierWest)
        End Get
    End Property

    Public ReadOnly Property Altitude As Double
        Get
            Dim HourAngle As Double = (SiderealTime - RightAscension) * 15 * Rad
            Dim Delta As Double = Declination * Rad
            Return Math.Asin(Math.Sin(SiteLatitude * Rad) * Math.Sin(Delta) + Math.Cos(SiteLatitude * Rad) * Math.Cos(Delta) * Math.Cos(HourAngle)) / Rad
        End Get
    End Property

    ''' <summary>
    ''' Counted from north through east, 0 to 360 degrees.
    ''' </summary>
    Public ReadOnly Property Azimuth As Double
        Get
            Dim HourAngle As Double = (SiderealTime - RightAscension) * 15 * Rad
            Dim Delta As Double = Declination * Rad
            Dim Value As Double = Math.Atan2(-Math.Cos(Delta) * Math.Sin(HourAngle),
                Math.Sin(Delta) * Math.Cos(SiteLatitude * Rad) - Math.Cos(Delta) * Math.Sin(SiteLatitude * Rad) * Math.Cos(HourAngle)) / Rad
            Return Value - 360 * Math.Floor(Value / 360)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Connected = False
    End Sub

    Private Sub Arrive()
        If SlewPending AndAlso Not Slewing Then
            RA = TargetRA
            Dec = TargetDec
            StopTime = SiderealTime
            SlewPending = False
        End If
    End Sub

End Class
End Namespace

' Stand-in for the ASCOM Platform's astrometry: AstroUtils, NOVAS 3.1 Spin and Transform, computed
' here for a site without refraction.
Namespace ASCOM.Astrometry.AstroUtils
Public Class AstroUtils

    ''' <summary>
    ''' Wraps an hour angle into -12 to +12 h.
    ''' </summary>
    Public Function ConditionHA(HA As Double) As Double
        Return HA - 24 * Math.Floor((HA + 12) / 24)
    End Function

    ''' <summary>
    ''' Wraps a right ascension into 0 to 24 h.
    ''' </summary>
    Public Function ConditionRA(RA As Double) As Double
        Return RA - 24 * Math.Floor(RA / 24)
    End Function

End Class
End Namespace

Namespace ASCOM.Astrometry.NOVAS
Public Class NOVAS31

    ''' <summary>
    ''' Turns the frame about the z axis by Angle degrees.
    ''' </summary>
    Public Sub Spin(Angle As Double, Pos1() As Double, ByRef Pos2() As Double)
        Dim A As Double = Angle * Math.PI / 180
        Pos2(0) = Pos1(0) * Math.Cos(A) + Pos1(1) * Math.Sin(A)
        Pos2(1) = -Pos1(0) * Math.Sin(A) + Pos1(1) * Math.Cos(A)
        Pos2(2) = Pos1(2)
    End Sub

End Class
End Namespace

Namespace ASCOM.Astrometry.Transform
Public Class Transform
    Const Rad As Double = Math.PI / 180
    Private Azimuth, Elevation As Double

    Public Property SiteLatitude As Double
    Public Property SiteLongitude As Double
    Public Property SiteElevation As Double
    Public Property SiteTemperature As Double

    ''' <summary>
    ''' Azimuth counts from north through east; the equatorial values are worked out when read,
    ''' for that moment.
    ''' </summary>
    Public Sub SetAzimuthElevation(Azimuth As Double, Elevation As Double)
        Me.Azimuth = Azimuth
        Me.Elevation = Elevation
    End Sub

    Public ReadOnly Property RAApparent As Double
        Get
            Dim HourAngle As Double = Math.Atan2(-Math.Sin(Azimuth * Rad) * Math.Cos(Elevation * Rad),
                Math.Cos(SiteLatitude * Rad) * Math.Sin(Elevation * Rad) - Math.Sin(SiteLatitude * Rad) * Math.Cos(Elevation * Rad) * Math.Cos(Azimuth * Rad)) / Rad / 15
            Return New AstroUtils.AstroUtils().ConditionRA(LocalSiderealTime(SiteLongitude) - HourAngle)
        End Get
    End Property

    Public ReadOnly Property DECApparent As Double
        Get
            Return Math.Asin(Math.Sin(SiteLatitude * Rad) * Math.Sin(Elevation * Rad) + Math.Cos(SiteLatitude * Rad) * Math.Cos(Elevation * Rad) * Math.Cos(Azimuth * Rad)) / Rad
        End Get
    End Property

    ''' <summary>
    ''' Mean sidereal time in hours, from the clock, at a longitude east of Greenwich.
    ''' </summary>
    Friend Shared Function LocalSiderealTime(Longitude As Double) As Double
        Dim Days As Double = (Date.UtcNow - New Date(2000, 1, 1, 12, 0, 0, DateTimeKind.Utc)).TotalDays
        Return New AstroUtils.AstroUtils().ConditionRA(18.697374558 + 24.06570982441908 * Days + Longitude / 15)
    End Function

End Class
End Namespace

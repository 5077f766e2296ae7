' Stand-in for MaxIm DL's CCDCamera object (automation server): a simulated 1600x1200 sensor with
' a cooler and a filter wheel, imaging a simulated sky. The sky and optics are set by environment
' variables (see README): MAXIM_SIM_DRIFT_RATE, MAXIM_SIM_POSITION_ANGLE, MAXIM_SIM_IMAGE_SCALE,
' MAXIM_SIM_MIRRORED.
Namespace MaxIm
Public Class CCDCamera
    Implements ICCDCamera

    Const Ambient As Double = 15                    'ambient temperature, degrees Celsius
    Const Background As Double = 800                'sky background, counts
    Const Sigma As Double = 2.5                     'star profile, sensor pixels
    ''' <summary>
    ''' The stars: X, Y on the sensor (unbinned pixels) and peak counts. The first is within 100 px
    ''' of the centre.
    ''' </summary>
    Private Shared ReadOnly Stars(,) As Double = {{830, 560, 30000}, {700, 650, 12000}, {960, 720, 8000}, {620, 420, 15000}, {300, 250, 20000}, {1300, 950, 10000}}
    Private Linked, Exposing, Ready As Boolean
    Private LinkTime, ExposureEnd As Date

    Public Property TemperatureSetpoint As Double = -10 Implements ICCDCamera.TemperatureSetpoint
    Public Property CoolerOn As Boolean Implements ICCDCamera.CoolerOn
    Public Property BinX As Short = 1 Implements ICCDCamera.BinX
    Public Property BinY As Short = 1 Implements ICCDCamera.BinY
    Public Property StartX As Short Implements ICCDCamera.StartX
    Public Property StartY As Short Implements ICCDCamera.StartY
    Public Property NumX As Short = 1600 Implements ICCDCamera.NumX
    Public Property NumY As Short = 1200 Implements ICCDCamera.NumY
    Public Property CameraXSize As Short = 1600 Implements ICCDCamera.CameraXSize
    Public Property CameraYSize As Short = 1200 Implements ICCDCamera.CameraYSize
    Public Property HasFilterWheel As Boolean = True Implements ICCDCamera.HasFilterWheel
    Public Property FilterNames As Object = New String() {"Luminanza", "Rosso", "Verde", "Blu"} Implements ICCDCamera.FilterNames
    Public Property Filter As Short Implements ICCDCamera.Filter

    ''' <summary>
    ''' The sky's drift counts from the moment the camera is linked.
    ''' </summary>
    Public Property LinkEnabled As Boolean Implements ICCDCamera.LinkEnabled
        Get
            Return Linked
        End Get
        Set(value As Boolean)
            If value And Not Linked Then LinkTime = Date.UtcNow
            Linked = value
            Exposing = False
        End Set
    End Property

    Public Property CameraStatus As CameraStatusCode Implements ICCDCamera.CameraStatus
        Get
            If Not Linked Then Return CameraStatusCode.csNoCamera
            Complete()
            Return If(Exposing, CameraStatusCode.csExposing, CameraStatusCode.csIdle)
        End Get
        Set(value As CameraStatusCode)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Property ImageReady As Boolean Implements ICCDCamera.ImageReady
        Get
            Complete()
            Return Ready
        End Get
        Set(value As Boolean)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' With the cooler on the sensor stands at the setpoint, otherwise at the ambient temperature.
    ''' </summary>
    Public Property Temperature As Double Implements ICCDCamera.Temperature
        Get
            CheckLink()
            Return If(CoolerOn, TemperatureSetpoint, Ambient)
        End Get
        Set(value As Double)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' 2% for each degree below the ambient temperature, up to 100%.
    ''' </summary>
    Public Property CoolerPower As Short Implements ICCDCamera.CoolerPower
        Get
            CheckLink()
            If Not CoolerOn Then Return 0
            Return CShort(Math.Max(0, Math.Min(100, (Ambient - TemperatureSetpoint) * 2)))
        End Get
        Set(value As Short)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Sub SetFullFrame() Implements ICCDCamera.SetFullFrame
        StartX = 0
        StartY = 0
        NumX = CameraXSize \ BinX
        NumY = CameraYSize \ BinY
    End Sub

    Public Sub AbortExposure() Implements ICCDCamera.AbortExposure
        Exposing = False
    End Sub

    ''' <summary>
    ''' The frame is taken when its time is over, at the first status read after it.
    ''' </summary>
    Public Function Expose(Duration As Double, Light As Short, Optional Filter As Object = Nothing) As Boolean Implements ICCDCamera.Expose
        CheckLink()
        If Filter IsNot Nothing Then Me.Filter = CShort(Filter)
        ExposureEnd = Date.UtcNow.AddSeconds(Duration)
        Exposing = True
        Ready = False
        Return True
    End Function

    Private Sub CheckLink()
        If Not Linked Then Throw New InvalidOperationException("Camera non connessa")
    End Sub

    Private Sub Complete()
        If Exposing AndAlso Date.UtcNow >= ExposureEnd Then
            Application.OpenDocument = Render()
            Exposing = False
            Ready = True
        End If
    End Sub

    ''' <summary>
    ''' Renders the subframe, binned. The stars drift along the declination axis as the program
    ''' reads it from the plate solution: by d pixels at the angle a = 180 - position angle (360 -
    ''' with a negative scale) they move by (-d sin a, d cos a).
    ''' </summary>
    Private Function Render() As Document
        Dim PositionAngle As Double = Setting("MAXIM_SIM_POSITION_ANGLE", 30)
        Dim ImageScale As Double = Setting("MAXIM_SIM_IMAGE_SCALE", 1.5)
        Dim Drift As Double = Setting("MAXIM_SIM_DRIFT_RATE", 0.2) * (Date.UtcNow - LinkTime).TotalSeconds
        Dim Angle As Double = (If(ImageScale < 0, 360, 180) - PositionAngle) * Math.PI / 180
        Dim Pixels(NumX - 1, NumY - 1) As Double
        For X As Integer = 0 To NumX - 1
            For Y As Integer = 0 To NumY - 1
                Pixels(X, Y) = Background
                For S As Integer = 0 To Stars.GetUpperBound(0)
                    Dim DX As Double = (StartX + X + 0.5) * BinX - Stars(S, 0) + Drift * Math.Sin(Angle)
                    Dim DY As Double = (StartY + Y + 0.5) * BinY - Stars(S, 1) - Drift * Math.Cos(Angle)
                    Pixels(X, Y) += Stars(S, 2) * Math.Exp(-(DX * DX + DY * DY) / (2 * Sigma * Sigma))
                Next
            Next
        Next
        Return New Document(Pixels, PositionAngle, ImageScale, Setting("MAXIM_SIM_MIRRORED", 0) <> 0)
    End Function

    Private Shared Function Setting(Name As String, DefaultValue As Double) As Double
        Dim Value As String = Environment.GetEnvironmentVariable(Name)
        Return If(String.IsNullOrEmpty(Value), DefaultValue, Val(Value))
    End Function

End Class
End Namespace

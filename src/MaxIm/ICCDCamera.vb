' Declares the late-bound COM contract through which managed code drives a camera. It is an
' IDispatch interface whose properties set cooling, binning and the readout window and report
' temperature, filter and status, with methods to start, abort and reset the frame of an exposure.
' Because the interface is dispatch-only, each call is resolved by its DispId, so those numbers,
' not the member order, must match the server. CameraStatus hands back a CameraStatusCode, which
' gives the server's integer status a name.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices

Namespace MaxIm
''' <summary>
''' The explicit values must equal the integers the server reports through CameraStatus; renumbering
''' or inserting a member would make the cast name the wrong state.
''' </summary>
<Guid("D45BA231-415C-4F31-9E68-EF97FB6C2872")>
Public Enum CameraStatusCode
    ''' <summary>
    ''' csNoCamera is the zero value, so an uninitialized CameraStatusCode variable reads as no
    ''' camera.
    ''' </summary>
    csNoCamera = 0
    csError = 1
    csIdle = 2
    csExposing = 3
    csReading = 4
    csDownloading = 5
    csFlushing = 6
    csWaitTrigger = 7
    csWaiting = 8
    csDelay = 9
    csExposingAutoDark = 10
    csExposingBias = 11
    csExposingDark = 12
    csExposingFlat = 13
    csSequence = 14
    csFilterWheelMoving = 15
    csTracking = 16
    csCameraBusy = 17
    csNoGuideStar = 18
    csMotors = 19
    csWaitingForManualShutter = 20
    csExposingAuto = 21
    csReadingAuto = 22
    csDownloadingAuto = 23
    csExposingRed = 24
    csExposingGreen = 25
    csExposingBlue = 26
    csExposingVideo = 27
    csGuidingSuspended = 28
    csWaitingForDownload = 29
    csWaitingForReady = 30
    csProcessingDirectSave = 31
    csProcessingLight = 32
    csProcessingCalib = 33
    csProcessingMainUnfinished = 34
    csProcessingGuiderUnfinished = 35
    csDelayedGuideStarted = 36
End Enum
''' <summary>
''' InterfaceType(2) is InterfaceIsIDispatch, so the runtime invokes members by DispId rather than
''' through a vtable; the Short properties are 16-bit, so sizes or coordinates above 32767 cannot be
''' passed.
''' </summary>
<ComImport()>
<Guid("26819E04-F8BA-11D2-AA9C-444553540000")>
<InterfaceType(2)>
Public Interface ICCDCamera
    '
    ' Property TemperatureSetpoint (DISPID:2)
    '
    <DispId(2)>
    Property TemperatureSetpoint() As Double
    '
    ' Property CoolerOn (DISPID:3)
    '
    <DispId(3)>
    Property CoolerOn() As Boolean
    '
    ' Property BinX (DISPID:4)
    '
    <DispId(4)>
    Property BinX() As Short
    '
    ' Property BinY (DISPID:5)
    '
    <DispId(5)>
    Property BinY() As Short
    '
    ' Property StartX (DISPID:6)
    '
    <DispId(6)>
    Property StartX() As Short
    '
    ' Property StartY (DISPID:7)
    '
    <DispId(7)>
    Property StartY() As Short
    '
    ' Property NumX (DISPID:8)
    '
    <DispId(8)>
    Property NumX() As Short
    '
    ' Property NumY (DISPID:9)
    '
    <DispId(9)>
    Property NumY() As Short
    '
    ' Property LinkEnabled (DISPID:10)
    '
    <DispId(10)>
    Property LinkEnabled() As Boolean
    '
    ' Property CameraXSize (DISPID:11)
    '
    <DispId(11)>
    Property CameraXSize() As Short
    '
    ' Property CameraYSize (DISPID:12)
    '
    <DispId(12)>
    Property CameraYSize() As Short
    '
    ' Property ImageReady (DISPID:19)
    '
    <DispId(19)>
    Property ImageReady() As Boolean
    '
    ' Property Temperature (DISPID:20)
    '
    <DispId(20)>
    Property Temperature() As Double
    '
    ' Property HasFilterWheel (DISPID:25)
    '
    <DispId(25)>
    Property HasFilterWheel() As Boolean

    '
    ' Property FilterNames (DISPID:59)
    '
    <DispId(59)>
    Property FilterNames() As Object
    '
    ' Property Filter (DISPID:63)
    '
    <DispId(63)>
    Property Filter() As Short
    '
    ' Property CoolerPower (DISPID:64)
    '
    <DispId(64)>
    Property CoolerPower() As Short

    ''' <summary>
    ''' The server's integer is cast to CameraStatusCode, so a value with no named member still
    ''' arrives but shows as a bare number.
    ''' </summary>
    <DispId(92)>
    Property CameraStatus() As CameraStatusCode

    '
    ' Method SetFullFrame (DISPID:37)
    '
    <PreserveSig()>
    <DispId(37)>
    Sub SetFullFrame()
    '
    ' Method AbortExposure (DISPID:38)
    '
    <PreserveSig()>
    <DispId(38)>
    Sub AbortExposure()

    '
    ' Method Expose (DISPID:40)
    '
    <PreserveSig()>
    <DispId(40)>
    Function Expose(Duration As Double, Light As Short, <MarshalAs(UnmanagedType.Struct)> Optional Filter As Object = Nothing) As Boolean

End Interface
End Namespace

' Declares the dispatch-only COM interface of an image document, exposing its pixel size, a
' stretched bitmap, orientation and scale, and methods that read a FITS header key and compute
' information at a pixel position.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices

Namespace MaxIm
''' <summary>
''' Arguments and results marshaled as VARIANT let GetFITSKey and CalcInformation carry whatever
''' type the server returns, so callers must cast the Object results.
''' </summary>
<ComImport()>
<Guid("B4955EC8-F7F2-11D2-AA9C-444553540000")>
<InterfaceType(2)>
Public Interface IDocument
    '
    ' Property XSize (DISPID:1)
    '
    <DispId(1)>
    Property XSize() As Short
    '
    ' Property YSize (DISPID:2)
    '
    <DispId(2)>
    Property YSize() As Short
    '
    ' Property StretchedBMP (DISPID:83)
    '
    <DispId(83)>
    Property StretchedBMP() As Object
    '
    ' Property PositionAngle (DISPID:88)
    '
    <DispId(88)>
    Property PositionAngle() As Double
    '
    ' Property ImageScale (DISPID:89)
    '
    <DispId(89)>
    Property ImageScale() As Double
    '
    ' Method GetFITSKey (DISPID:15)
    '
    <PreserveSig()>
    <DispId(15)>
    Function GetFITSKey(<MarshalAs(UnmanagedType.Struct)> Key As Object) As <MarshalAs(UnmanagedType.Struct)> Object
    '
    ' Method CalcInformation (DISPID:70)
    '
    <PreserveSig()>
    <DispId(70)>
    Function CalcInformation(X As Short, Y As Short, <MarshalAs(UnmanagedType.Struct)> Optional Rings As Object = Nothing) As <MarshalAs(UnmanagedType.Struct)> Object
End Interface
End Namespace

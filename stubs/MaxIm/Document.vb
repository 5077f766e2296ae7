' Stand-in for MaxIm DL's Document object (automation server): one frame of the simulated camera,
' with the plate solution of the simulated optics.
Namespace MaxIm
Public Class Document
    Implements IDocument

    Private ReadOnly Pixels(,) As Double
    Private ReadOnly Mirrored As Boolean

    Friend Sub New(Pixels(,) As Double, PositionAngle As Double, ImageScale As Double, Mirrored As Boolean)
        Me.Pixels = Pixels
        Me.PositionAngle = PositionAngle
        Me.ImageScale = ImageScale
        Me.Mirrored = Mirrored
        XSize = CShort(Pixels.GetLength(0))
        YSize = CShort(Pixels.GetLength(1))
    End Sub

    Public Property XSize As Short Implements IDocument.XSize
    Public Property YSize As Short Implements IDocument.YSize
    Public Property PositionAngle As Double Implements IDocument.PositionAngle
    Public Property ImageScale As Double Implements IDocument.ImageScale

    ''' <summary>
    ''' A BMP without its 14-byte file header: a 40-byte BITMAPINFOHEADER, then grey rows from the
    ''' bottom up, stretched from the darkest to the brightest pixel. The pixels take 32 bits, not
    ''' 24: Mono's PictureBox paints no 24-bit image.
    ''' </summary>
    Public Property StretchedBMP As Object Implements IDocument.StretchedBMP
        Get
            Dim Low As Double = Double.MaxValue, High As Double = Double.MinValue
            For Each Value As Double In Pixels
                Low = Math.Min(Low, Value)
                High = Math.Max(High, Value)
            Next
            Dim Stream As New IO.MemoryStream()
            Dim Writer As New IO.BinaryWriter(Stream)
            Writer.Write(40)
            Writer.Write(CInt(XSize))
            Writer.Write(CInt(YSize))
            Writer.Write(CShort(1))
            Writer.Write(CShort(32))
            Writer.Write(0)
            Writer.Write(CInt(XSize) * YSize * 4)
            Writer.Write(New Byte(15) {})
            For Y As Integer = YSize - 1 To 0 Step -1
                For X As Integer = 0 To XSize - 1
                    Dim Grey As Byte = CByte(If(High > Low, (Pixels(X, Y) - Low) / (High - Low) * 255, 0))
                    Writer.Write(New Byte() {Grey, Grey, Grey, 0})
                Next
            Next
            Return Stream.ToArray()
        End Get
        Set(value As Object)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' Degrees per pixel along each axis; a mirrored image turns the first axis round.
    ''' </summary>
    Public Function GetFITSKey(Key As Object) As Object Implements IDocument.GetFITSKey
        Select Case Key
            Case "CDELT1" : Return If(Mirrored, -ImageScale, ImageScale) / 3600
            Case "CDELT2" : Return ImageScale / 3600
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Measures the star at the brightest pixel within 16 px of X, Y: elements 6 and 7 of the
    ''' result are its centroid, weighted by what stands above the lowest pixel within 10 px of
    ''' the peak. The other elements are not measured here.
    ''' </summary>
    Public Function CalcInformation(X As Short, Y As Short, Optional Rings As Object = Nothing) As Object Implements IDocument.CalcInformation
        Dim PeakX As Integer = X, PeakY As Integer = Y
        For I As Integer = Math.Max(0, X - 16) To Math.Min(XSize - 1, X + 16)
            For J As Integer = Math.Max(0, Y - 16) To Math.Min(YSize - 1, Y + 16)
                If Pixels(I, J) > Pixels(PeakX, PeakY) Then PeakX = I : PeakY = J
            Next
        Next
        Dim Left As Integer = Math.Max(0, PeakX - 10), Right As Integer = Math.Min(XSize - 1, PeakX + 10)
        Dim Top As Integer = Math.Max(0, PeakY - 10), Bottom As Integer = Math.Min(YSize - 1, PeakY + 10)
        Dim Floor As Double = Double.MaxValue
        For I As Integer = Left To Right
            For J As Integer = Top To Bottom
                Floor = Math.Min(Floor, Pixels(I, J))
            Next
        Next
        Dim Sum, SumX, SumY As Double
        For I As Integer = Left To Right
            For J As Integer = Top To Bottom
                Sum += Pixels(I, J) - Floor
                SumX += (Pixels(I, J) - Floor) * I
                SumY += (Pixels(I, J) - Floor) * J
            Next
        Next
        Dim Result(7) As Double
        Result(6) = SumX / Sum
        Result(7) = SumY / Sum
        Return Result
    End Function

End Class
End Namespace

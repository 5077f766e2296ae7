' Stand-in for the ASCOM Platform's Utilities.Util: sexagesimal formatting and a wait that keeps
' the window messages flowing.
Namespace ASCOM.Utilities
Public Class Util

    Public Function HoursToHMS(Hours As Double, HoursDelim As String, MinDelim As String, SecDelim As String, SecDecimalDigits As Integer) As String
        Return DegreesToDMS(Hours, HoursDelim, MinDelim, SecDelim, SecDecimalDigits)
    End Function

    ''' <summary>
    ''' The seconds are rounded first, so 59.999 s carries into the minutes; the sign stands
    ''' before the whole value unless it rounds to zero.
    ''' </summary>
    Public Function DegreesToDMS(Degrees As Double, DegDelim As String, MinDelim As String, SecDelim As String, SecDecimalDigits As Integer) As String
        Dim Seconds As Double = Math.Round(Math.Abs(Degrees) * 3600, SecDecimalDigits)
        Dim Sign As String = If(Degrees < 0 AndAlso Seconds > 0, "-", "")
        Dim Whole As Double = Math.Floor(Seconds / 3600)
        Dim Minutes As Double = Math.Floor((Seconds - Whole * 3600) / 60)
        Seconds -= Whole * 3600 + Minutes * 60
        Dim SecondsFormat As String = "00" & If(SecDecimalDigits > 0, "." & New String("0"c, SecDecimalDigits), "")
        Return Sign & Format(Whole, "00") & DegDelim & Format(Minutes, "00") & MinDelim & Format(Seconds, SecondsFormat) & SecDelim
    End Function

    Public Sub WaitForMilliseconds(Milliseconds As Integer)
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Do While Watch.ElapsedMilliseconds < Milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

End Class
End Namespace

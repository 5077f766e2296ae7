''' <summary>
''' Runs the drift analysis against a simulated sky whose stars drift at a rate taken from the
''' environment. Ready links the camera, reads the plate data and shows a frame; clicking the star
''' then starts timed measurements. Actions registered with When switch the hemisphere, reset or
''' cancel while the analysis click runs. The tests then check the measured rate, the direction
''' texts, refusals near the edge and the correction overlay.
''' </summary>
Public Class DriftTests

    ''' <summary>
    ''' Connected, with the plate data of the simulated optics read and a fresh frame shown.
    ''' </summary>
    Private Function Ready(Rate As String) As ObvaNor.FormMain
        Dim F As ObvaNor.FormMain = Connected()
        ' The camera counts drift from its link time, not from this setting, so the stars may
        ' already have moved by the first frame.
        Environment.SetEnvironmentVariable("MAXIM_SIM_DRIFT_RATE", Rate)
        ' A first frame must be open before the plate data can be read; the second frame is the
        ' one the star is clicked on.
        F.ButtonTake.PerformClick()
        Answer("OK")
        F.ButtonMaxImPlate.PerformClick()
        F.ButtonTake.PerformClick()
        Return F
    End Function

    Private Function Count(Frame As Image, Colour As Color) As Integer
        Dim B As Bitmap = CType(Frame, Bitmap), Found As Integer
        For X As Integer = 0 To B.Width - 1
            For Y As Integer = 0 To B.Height - 1
                Dim C As Color = B.GetPixel(X, Y)
                ' A pixel matches when the summed absolute difference of its red, green and blue
                ' from the colour is under 90, so near shades still count.
                If Math.Abs(CInt(C.R) - Colour.R) + Math.Abs(CInt(C.G) - Colour.G) + Math.Abs(CInt(C.B) - Colour.B) < 90 Then Found += 1
            Next
        Next
        Return Found
    End Function

    Private Function Overlaid(Frame As Image) As Boolean
        ' The overlay counts as drawn only when magenta, light green and red each cover more than
        ' 20 pixels and yellow more than 5.
        Return Count(Frame, Color.Magenta) > 20 And Count(Frame, Color.LightGreen) > 20 And Count(Frame, Color.Yellow) > 5 And Count(Frame, Color.Red) > 20
    End Function

    ''' <summary>
    ''' The stars drift at +2 px/s along the declination axis: for the south the azimuth turns
    ''' anticlockwise, for the east the altitude grows, for the west it falls.
    ''' </summary>
    <Fact>
    Public Sub DriftAnalysisMeasuresTheRateAndTheDirection()
        ' Position angle 30 gives a drift angle of 180 - 30 = 150 degrees. At 2 px/s the stars
        ' therefore move by (-2 sin 150, 2 cos 150) = (-1, -1.73) px each second.
        Dim F As ObvaNor.FormMain = Ready("2")
        Dim Rate, Before, After As Double, Directions As New List(Of String)
        ' Each When waits for the label change the previous step caused, so the hemisphere goes
        ' south, then east, then west, in that order.
        [When](Function() Number(F.LabelTime) >= 3, Sub()
                                                        Rate = Number(F.LabelDriftRate)
                                                        Directions.Add(F.LabelDirection.Text)
                                                        F.RadioButtonE.Checked = True
                                                    End Sub)
        [When](Function() F.LabelDirection.Text <> Directions(0), Sub()
                                                                      Directions.Add(F.LabelDirection.Text)
                                                                      F.RadioButtonW.Checked = True
                                                                  End Sub)
        [When](Function() F.LabelDirection.Text <> Directions(1), Sub()
                                                                      Directions.Add(F.LabelDirection.Text)
                                                                      ' Before keeps the elapsed time at the reset; a
                                                                      ' later, smaller time shows that the clock
                                                                      ' restarted.
                                                                      Before = Number(F.LabelTime)
                                                                      F.ButtonReset.PerformClick()
                                                                  End Sub)
        [When](Function() Number(F.LabelTime) < Before, Sub()
                                                            After = Number(F.LabelTime)
                                                            F.ButtonCancel.PerformClick()
                                                        End Sub)
        Click(F, Star(F))
        Assert.False(F.ButtonTake.Enabled)
        WaitUntil(Function() F.ButtonTake.Enabled)

        Assert.True(Done())
        ' The measured rate must fall within 5% of the simulated 2 px/s.
        Assert.InRange(Rate, 1.9, 2.1)
        Assert.Equal({"Direzione: Azimut in senso antiorario", "Direzione: Aumentare l'altezza", "Direzione: Diminuire l'altezza"}, Directions)
        Assert.InRange(After, 0, 1.5)
        Assert.Matches("^Deriva: \d+\.\d{4} px$", F.LabelDrift.Text)
        Assert.Matches("^Correzione: \d+ px$", F.LabelCorrection.Text)
        Assert.Equal(New Size(480, 480), F.PictureBoxCamera.Image.Size)
        Assert.False(F.ButtonReset.Enabled)
        Assert.True(F.ButtonDrift.Enabled)

        ' Stop during the first exposure: nothing is measured, the crop comes back.
        F.NumericExpTime.Value = 2
        ' The Reset button becoming enabled marks the first exposure and triggers the stop.
        [When](Function() F.ButtonReset.Enabled, Sub() F.ButtonCancel.PerformClick())
        Click(F, Star(F))
        WaitUntil(Function() F.ButtonTake.Enabled)
        Assert.Equal(New Size(480, 480), F.PictureBoxCamera.Image.Size)
        F.Close()
    End Sub

    <Fact>
    Public Sub ANegativeDriftTurnsEveryDirection()
        Dim F As ObvaNor.FormMain = Ready("-2")
        Dim Directions As New List(Of String)
        ' A VB For Each variable is new on each pass, so each lambda sets the radio button of its
        ' own step: east, then west, then south.
        For Each Radio As RadioButton In {F.RadioButtonE, F.RadioButtonW, F.RadioButtonS}
            [When](Function() F.LabelDirection.Text <> "Direzione: N/D" AndAlso Not Directions.Contains(F.LabelDirection.Text),
                   Sub()
                       Directions.Add(F.LabelDirection.Text)
                       Radio.Checked = True
                   End Sub)
        Next
        [When](Function() True, Sub() F.ButtonCancel.PerformClick())
        Click(F, Star(F))
        WaitUntil(Function() F.ButtonTake.Enabled)
        ' With a negative rate the stars move the opposite way, so every direction text is the
        ' reverse of the positive case.
        Assert.Equal({"Direzione: Azimut in senso orario", "Direzione: Diminuire l'altezza", "Direzione: Aumentare l'altezza"}, Directions)
        Assert.True(Number(F.LabelDriftRate) < 0)
        F.Close()
    End Sub

    <Fact>
    Public Sub AClickNearTheEdgeIsRefused()
        Dim F As ObvaNor.FormMain = Ready("0")
        Answer("OK")
        ' At 100 px from the left, the click falls inside the 127 px edge band, so the analysis is
        ' refused and the star timer never starts.
        Click(F, New Point(100, 240))
        Assert.Equal("Operazione annullata!: La stella selezionata si trova troppo vicino al bordo dell'immagine", Said)
        Assert.True(F.ButtonTake.Enabled)
        Assert.False(F.TimerStar.Enabled)
        F.Close()
    End Sub

    <Fact>
    Public Sub AStarDriftingToTheEdgeStopsTheAnalysis()
        ' At 25 px/s, that is (-12.5, -21.65) px/s along the 150 degree angle, the star reaches
        ' the edge band within seconds.
        Dim F As ObvaNor.FormMain = Ready("25")
        Answer("OK")
        Click(F, Star(F))
        WaitUntil(Function() F.ButtonTake.Enabled)
        Assert.Equal("Analisi interrotta: La stella si è avvicinata troppo al bordo dell'immagine", Said)
        Assert.Equal(New Size(480, 480), F.PictureBoxCamera.Image.Size)
        F.Close()
    End Sub

    <Fact>
    Public Sub TheCorrectionOverlayLoopsUntilPressedAgain()
        Dim F As ObvaNor.FormMain = Ready("2")
        [When](Function() Number(F.LabelTime) >= 2, Sub() F.ButtonCancel.PerformClick())
        Click(F, Star(F))
        WaitUntil(Function() F.ButtonTake.Enabled)

        ' Pressing Drift at once draws the correction overlay on the current frame and lights its
        ' LED.
        F.ButtonDrift.PerformClick()
        Dim First As Image = F.PictureBoxCamera.Image
        Assert.True(Overlaid(First))
        Assert.Equal(Color.Lime.ToArgb(), Led(F.ButtonDrift).ToArgb())
        Dim Looped, Plain As Boolean, Last As Image = Nothing
        ' Every new frame must carry the overlay while it loops; pressing Drift again then
        ' switches it off.
        [When](Function() F.PictureBoxCamera.Image IsNot First, Sub()
                                                                    Looped = Overlaid(F.PictureBoxCamera.Image)
                                                                    F.ButtonDrift.PerformClick()
                                                                    Last = F.PictureBoxCamera.Image
                                                                End Sub)
        [When](Function() F.PictureBoxCamera.Image IsNot Last, Sub()
                                                                   ' The next frame must be plain, with no magenta, yet
                                                                   ' still show the red edge line at column 127 of the
                                                                   ' 480 px crop's middle row.
                                                                   Plain = Count(F.PictureBoxCamera.Image, Color.Magenta) = 0 And CType(F.PictureBoxCamera.Image, Bitmap).GetPixel(127, 240).ToArgb() = Color.Red.ToArgb()
                                                                   F.ButtonCancel.PerformClick()
                                                               End Sub)
        WaitUntil(Function() Done() And F.ButtonTake.Enabled)
        Assert.True(Looped)
        Assert.True(Plain)
        Assert.Equal(Color.Black.ToArgb(), Led(F.ButtonDrift).ToArgb())
        F.Close()
    End Sub

End Class

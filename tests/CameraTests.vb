''' <summary>
''' Drives the main window against the simulated camera and host, checking labels, LED colours and
''' the shown frame against what the simulated camera produces. Actions that must happen while a
''' click is still running are registered with When before that click. The sky and optics are
''' steered through the environment variables that the camera reads at each render. Each test closes
''' its window at the end.
''' </summary>
Public Class CameraTests

    <Fact>
    Public Sub TheMonitorFollowsTheCameraStatus()
        Dim F As ObvaNor.FormMain = Open()
        WaitUntil(Function() F.LabelCameraStatus.Text = "Status: Camera non connessa")
        Assert.Equal(Color.Black.ToArgb(), Led(F.ButtonConnect).ToArgb())
        Assert.Equal("Temperatura: N/D", F.LabelTemperature.Text)
        F.ButtonConnect.PerformClick()
        WaitUntil(Function() F.LabelCameraStatus.Text = "Status: Camera pronta")
        Assert.Equal(Color.Lime.ToArgb(), Led(F.ButtonConnect).ToArgb())
        ' With the cooler off, the simulated sensor stays at its 15 °C ambient temperature, so the
        ' Peltier cell reports no power.
        Assert.Equal("Temperatura: 15.00° Celsius", F.LabelTemperature.Text)
        Assert.Equal("Cella di Peltier: 0%", F.LabelPeltier.Text)

        Dim Exposing As String = Nothing, ExposingLed As Color
        ' The status and LED during the exposure are captured from inside the click, because the
        ' asserts below only run once PerformClick has returned.
        [When](Function() F.LabelCameraStatus.Text <> "Status: Camera pronta", Sub()
                                                                                  Exposing = F.LabelCameraStatus.Text
                                                                                  ExposingLed = Led(F.ButtonConnect)
                                                                              End Sub)
        F.NumericExpTime.Value = 2
        F.ButtonTake.PerformClick()
        Assert.Equal("Status: Esposizione in corso", Exposing)
        Assert.Equal(Color.Red.ToArgb(), ExposingLed.ToArgb())
        F.Close()
    End Sub

    <Fact>
    Public Sub BinningCoolerSetpointAndFilterReachTheCamera()
        Dim F As ObvaNor.FormMain = Connected()
        ' With 2x binning, the largest crop is the binned height of the 1600x1200 sensor: 1200 \ 2
        ' = 600.
        F.NumericBinning.Value = 2
        Assert.Equal(600D, F.NumericCrop.Maximum)
        F.CheckBoxCooler.Checked = True
        ' The simulated cooler power is 2% for each degree below the 15 °C ambient: (15 - -10) * 2
        ' = 50 and (15 - -20) * 2 = 70.
        WaitUntil(Function() F.LabelTemperature.Text = "Temperatura: -10.00° Celsius" AndAlso F.LabelPeltier.Text = "Cella di Peltier: 50%")
        F.NumericSetPoint.Value = -20
        WaitUntil(Function() F.LabelTemperature.Text = "Temperatura: -20.00° Celsius" AndAlso F.LabelPeltier.Text = "Cella di Peltier: 70%")

        F.ComboBoxFilter.SelectedIndex = 2
        F.ButtonTake.PerformClick()
        ' Disconnecting and reconnecting must leave both the filter choice and the binning
        ' unchanged.
        F.ButtonConnect.PerformClick()
        F.ButtonConnect.PerformClick()
        Assert.Equal(2, F.ComboBoxFilter.SelectedIndex)
        Assert.Equal(2D, F.NumericBinning.Value)
        F.Close()
    End Sub

    ''' <summary>
    ''' The crop is centred on the sensor: the star at 830, 560 of the 1600x1200 sensor stands at
    ''' 830 - (1600 - crop) / 2, 560 - (1200 - crop) / 2 in the frame.
    ''' </summary>
    <Fact>
    Public Sub TakingAnImageShowsTheCentredCropAndTheSelectableArea()
        Dim F As ObvaNor.FormMain = Connected()
        Environment.SetEnvironmentVariable("MAXIM_SIM_DRIFT_RATE", "0")
        ' At crop 480 the star at 830, 560 lands at 830 - 560 = 270 and 560 - 360 = 200. At crop
        ' 600 it lands at 330, 260.
        For Each Crop As Integer In {480, 600}
            F.NumericCrop.Value = Crop
            F.ButtonTake.PerformClick()
            Dim Frame As Bitmap = CType(F.PictureBoxCamera.Image, Bitmap)
            Assert.Equal(New Size(Crop, Crop), Frame.Size)
            Assert.Equal(Frame.Size, F.PictureBoxCamera.Size)
            Dim Bright As Point = Star(F)
            ' The renderer samples pixel centres at +0.5, so a star at a whole coordinate lies
            ' exactly between two pixels. Either neighbour can be the brightest, hence the
            ' one-pixel range.
            Assert.InRange(Bright.X, 830 - (1600 - Crop) \ 2 - 1, 830 - (1600 - Crop) \ 2)
            Assert.InRange(Bright.Y, 560 - (1200 - Crop) \ 2 - 1, 560 - (1200 - Crop) \ 2)
            ' Red at columns 127 and Crop - 128, with black at 126, pins the marked selectable
            ' area at 127 px in from each side on the middle row.
            Assert.Equal(Color.Red.ToArgb(), Frame.GetPixel(127, Crop \ 2).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), Frame.GetPixel(Crop - 128, Crop \ 2).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), Frame.GetPixel(126, Crop \ 2).ToArgb())
        Next
        F.Close()
    End Sub

    <Fact>
    Public Sub ContinuousImagingRunsUntilStop()
        Dim F As ObvaNor.FormMain = Connected()
        ' The set holds distinct Image objects, so three entries mean three separate frames were
        ' shown.
        Dim Frames As New HashSet(Of Image)
        [When](Function()
                   If F.PictureBoxCamera.Image IsNot Nothing Then Frames.Add(F.PictureBoxCamera.Image)
                   Return Frames.Count >= 3
               End Function, Sub() F.ButtonCancel.PerformClick())
        F.ButtonTakeLoop.PerformClick()
        Assert.False(F.ButtonTake.Enabled)
        WaitUntil(Function() F.ButtonTake.Enabled)
        Assert.True(Frames.Count >= 3)
        Assert.True(F.ButtonTakeLoop.Enabled And F.NumericExpTime.Enabled And F.PictureBoxCamera.Enabled)
        Assert.False(F.ButtonCancel.Enabled)
        F.Close()

        ' Closing the window ends the loop; after 10 s the test stops it itself.
        F = Connected()
        ' Closing the window as soon as a frame shows must end the loop by itself. Ended records
        ' whether Take came back before the 10 s fallback.
        Dim Ended As Boolean, Watch As Stopwatch = Stopwatch.StartNew()
        [When](Function() F.PictureBoxCamera.Image IsNot Nothing, Sub() F.Close())
        [When](Function() F.ButtonTake.Enabled Or Watch.Elapsed.TotalSeconds > 10,
               Sub()
                   Ended = F.ButtonTake.Enabled
                   ' PerformClick raises no click on a control that cannot be selected, as on a
                   ' closed window, so Cancel's OnClick is invoked through reflection.
                   GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.ButtonCancel, {EventArgs.Empty})
               End Sub)
        F.ButtonTakeLoop.PerformClick()
        WaitUntil(Function() Done() And F.ButtonTake.Enabled)
        Assert.True(Ended)
    End Sub

    ''' <summary>
    ''' The simulated solution has position angle 30: the plate angle is 180 - 30, or 360 - 30 when
    ''' the scale is negative.
    ''' </summary>
    <Fact>
    Public Sub PlateDataComeFromTheOpenImage()
        Dim F As ObvaNor.FormMain = Connected()
        F.ButtonTake.PerformClick()
        Answer("OK")
        F.ButtonMaxImPlate.PerformClick()
        Assert.Equal("Angolo di rotazione: 150.00°", F.LabelPlateAngle.Text)
        Assert.Equal("Scala: 1.50 arcsec/px", F.LabelPlateScale.Text)

        ' A negative scale turns the plate angle to 330, while the scale label still shows its
        ' size without the sign.
        Environment.SetEnvironmentVariable("MAXIM_SIM_IMAGE_SCALE", "-1.5")
        F.ButtonTake.PerformClick()
        Answer("OK")
        F.ButtonMaxImPlate.PerformClick()
        Assert.Equal("Angolo di rotazione: 330.00°", F.LabelPlateAngle.Text)
        Assert.Equal("Scala: 1.50 arcsec/px", F.LabelPlateScale.Text)
        F.Close()
    End Sub

    <Fact>
    Public Sub PlateDataNeedAnImageThatIsNotMirrored()
        Dim F As ObvaNor.FormMain = Connected()
        F.NumericExpTime.Value = 5
        ' The loop is stopped while its 5 s exposure is still running, and the plate read that
        ' follows is expected to fail with the MaxIm error.
        [When](Function() F.LabelCameraStatus.Text = "Status: Esposizione in corso", Sub() F.ButtonCancel.PerformClick())
        F.ButtonTakeLoop.PerformClick()
        WaitUntil(Function() F.ButtonTake.Enabled)
        Answer("OK")
        Answer("OK")
        F.ButtonMaxImPlate.PerformClick()
        Assert.Equal("Errore!: Non è stato possibile leggere i dati da MaxIm DL", Said)
        Assert.Equal("Angolo di rotazione: N/D", F.LabelPlateAngle.Text)

        ' With mirroring on, the frame's CDELT1 is negative while CDELT2 stays positive. The
        ' window must report a mirrored image and leave the angle unset.
        Environment.SetEnvironmentVariable("MAXIM_SIM_MIRRORED", "1")
        F.NumericExpTime.Value = 0.1D
        F.ButtonTake.PerformClick()
        Answer("OK")
        Answer("OK")
        F.ButtonMaxImPlate.PerformClick()
        Assert.StartsWith("Immagine specchiata!", Said)
        Assert.Equal("Angolo di rotazione: N/D", F.LabelPlateAngle.Text)
        F.Close()
    End Sub

End Class

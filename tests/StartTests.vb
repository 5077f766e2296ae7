''' <summary>
''' Checks that settings carry over between starts of FormMain and that the manual rotation dialog
''' changes the angle only on OK. The first test closes a form so that it saves its position,
''' exposure, crop and direction. It then writes "Last Data" values directly and starts a new form
''' with Show, which keeps the registry, to see all of them restored.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ClosingSavesWhatTheNextStartRestores()
        Dim F As ObvaNor.FormMain = Open()
        Assert.Equal("ObvaNor 1.0.0.0", F.Text)
        Assert.True(F.TimerStatus.Enabled)
        Assert.Equal("Angolo di rotazione: N/D", F.LabelPlateAngle.Text)
        F.Left = 40
        F.Top = 30
        F.NumericExpTime.Value = 2.5D
        F.NumericCrop.Value = 600
        F.RadioButtonW.Checked = True
        F.Close()
        ' Written after Close, so these values replace anything Close stored under the same keys.
        SaveSetting("ObvaNor", "Last Data", "Position Angle", "77.5")
        SaveSetting("ObvaNor", "Last Data", "Image Scale", "1.25")

        ' Show rather than Open, because Open deletes every ObvaNor setting.
        F = Show()
        Assert.Equal(New Point(40, 30), F.Location)
        Assert.Equal(2.5D, F.NumericExpTime.Value)
        Assert.Equal(600D, F.NumericCrop.Value)
        Assert.True(F.RadioButtonW.Checked)
        Assert.Equal("Angolo di rotazione: 77.50°", F.LabelPlateAngle.Text)
        Assert.Equal("Scala: 1.25 arcsec/px", F.LabelPlateScale.Text)
        F.Close()
    End Sub

    <Fact>
    Public Sub ManualRotationSetsTheAngleOnOkOnly()
        Dim F As ObvaNor.FormMain = Connected()
        ' The answer is queued before the click because the dialog is modal: the timer step fills
        ' and confirms it while PerformClick is blocked.
        Answer("OK", Sub(D) CType(D, ObvaNor.DialogAngle).NumericAngle.Value = 123.45D)
        F.ButtonManualRotation.PerformClick()
        Assert.Equal(123.45, ObvaNor.FormMain.PlateAngle, 6)
        Assert.Equal("Angolo di rotazione: 123.45°", F.LabelPlateAngle.Text)

        ' Cancelling with 10 entered must leave the 123.45 from the first step.
        Answer("Annulla", Sub(D) CType(D, ObvaNor.DialogAngle).NumericAngle.Value = 10)
        F.ButtonManualRotation.PerformClick()
        Assert.Equal(123.45, ObvaNor.FormMain.PlateAngle, 6)
        Assert.Equal("Angolo di rotazione: 123.45°", F.LabelPlateAngle.Text)
        F.Close()
    End Sub

End Class

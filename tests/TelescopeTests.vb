''' <summary>
''' Runs the form against the ASCOM telescope simulator and the MaxIm DL camera: choosing a
''' telescope, connecting and disconnecting, an unknown driver, and slews. Each test starts from
''' Open, which wipes the saved settings and stores the telescope ID, and each test closes its form.
''' Dialogs are answered through Answer, queued before the click that opens them. Labels and LEDs
''' that change later are awaited with WaitUntil, which pumps messages until its condition holds or
''' 30 seconds pass.
''' </summary>
Public Class TelescopeTests

    <Fact>
    Public Sub SelectingSavesTheIdAndEnablesConnectUnlessCancelled()
        ' An empty stored ID leaves Connect disabled.
        Dim F As ObvaNor.FormMain = Open("")
        Assert.False(F.ButtonConnect.Enabled)
        Answer("OK")
        F.ButtonTelescopeSelect.PerformClick()
        Assert.Equal(Simulator, GetSetting("ObvaNor", "ASCOM", "Telescope ID"))
        Assert.True(F.ButtonConnect.Enabled)

        Answer("Cancel")
        F.ButtonTelescopeSelect.PerformClick()
        ' The default "x" tells an empty stored ID apart from a missing key, so this checks that
        ' Cancel stores an empty ID rather than deleting it.
        Assert.Equal("", GetSetting("ObvaNor", "ASCOM", "Telescope ID", "x"))
        Assert.False(F.ButtonConnect.Enabled)
        F.Close()
    End Sub

    <Fact>
    Public Sub ConnectLinksBothAndDisconnectReleasesThem()
        Dim F As ObvaNor.FormMain = Open()
        ' The camera is already linked in MaxIm DL: Connect still connects.
        CType(GetType(ObvaNor.FormMain).GetField("MaxImCam", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F), MaxIm.CCDCamera).LinkEnabled = True
        ' The first click connects; the second click on the same button disconnects.
        F.ButtonConnect.PerformClick()
        Assert.True(F.GroupBoxTelescope.Enabled And F.GroupBoxCamera.Enabled And F.GroupBoxPlateSolving.Enabled And F.GroupBoxAnalysis.Enabled)
        Assert.Equal({"Luminanza", "Rosso", "Verde", "Blu"}, F.ComboBoxFilter.Items.Cast(Of String)())
        Assert.Equal(1200D, F.NumericCrop.Maximum)
        Assert.Equal(-10D, F.NumericSetPoint.Value)
        Assert.False(F.ButtonTelescopeSelect.Enabled)

        F.ButtonConnect.PerformClick()
        Assert.False(F.GroupBoxTelescope.Enabled Or F.GroupBoxCamera.Enabled Or F.GroupBoxPlateSolving.Enabled Or F.GroupBoxAnalysis.Enabled)
        Assert.True(F.ButtonTelescopeSelect.Enabled)
        ' The status labels are reset later rather than within the click, so they are polled.
        WaitUntil(Function() F.LabelCameraStatus.Text = "Status: Camera non connessa" AndAlso F.LabelScopeRa.Text = "Ascensione retta: N/D")
        F.Close()
    End Sub

    <Fact>
    Public Sub AnUnknownTelescopeShowsTheErrorAndLeavesAllDisabled()
        Dim F As ObvaNor.FormMain = Open("ASCOM.Nessuno.Telescope")
        Answer("OK")
        F.ButtonConnect.PerformClick()
        ' Said holds the dialog title, then ": ", then the message text, so the title starts with
        ' "Errore" and the text names the driver.
        Assert.Contains("ASCOM.Nessuno.Telescope", Said)
        Assert.StartsWith("Errore", Said)
        Assert.False(F.GroupBoxTelescope.Enabled Or F.GroupBoxCamera.Enabled Or F.GroupBoxPlateSolving.Enabled Or F.GroupBoxAnalysis.Enabled)
        WaitUntil(Function() F.LabelCameraStatus.Text = "Status: Camera non connessa")
        F.Close()
    End Sub

    <Fact>
    Public Sub TheMonitorShowsTheParkedMount()
        Dim F As ObvaNor.FormMain = Connected()
        WaitUntil(Function() F.LabelScopeDec.Text <> "Declinazione: N/D")
        Assert.Equal("Declinazione: 90:00:00.00", F.LabelScopeDec.Text)
        Assert.Equal("Altezza: 45:00:00.00", F.LabelScopeAlt.Text)
        Assert.Equal("Meridiano: Normale", F.LabelScopePierSide.Text)
        Assert.Matches("^Ora siderale: \d\d:\d\d:\d\d\.\d\d$", F.LabelSideralTime.Text)
        ' "Ora siderale: " is 14 characters and "Ascensione retta: " is 18, so both substrings are
        ' the hh:mm part; the parked mount's right ascension must match sidereal time to the
        ' minute.
        Assert.Equal(F.LabelSideralTime.Text.Substring(14, 5), F.LabelScopeRa.Text.Substring(18, 5))
        Assert.True(Number(F.LabelPointingError) < 1, F.LabelPointingError.Text)
        ' Led samples pixel (8, 8) of the button image; the tests expect lime when no slew is
        ' running and yellow during one.
        Assert.Equal(Color.Lime.ToArgb(), Led(F.ButtonTelescopeGo).ToArgb())
        F.Close()
    End Sub

    <Fact>
    Public Sub PointingSouthEndsAtAzimuth180Altitude45()
        Dim F As ObvaNor.FormMain = Connected()
        F.ButtonTelescopeGo.PerformClick()
        ' Waiting for yellow first proves the slew began; waiting only for lime could pass before
        ' it starts.
        WaitUntil(Function() Led(F.ButtonTelescopeGo).ToArgb() = Color.Yellow.ToArgb())
        WaitUntil(Function() Led(F.ButtonTelescopeGo).ToArgb() = Color.Lime.ToArgb())
        ' Either side of 180 degrees is accepted, such as 180:00 or 179:59.
        Assert.Matches("^Azimut: (180:0|179:5)", F.LabelScopeAz.Text)
        Assert.Matches("^Altezza: (45:00|44:59)", F.LabelScopeAlt.Text)
        Assert.Equal("Declinazione: 00:00:00.00", F.LabelScopeDec.Text)
        Assert.True(Number(F.LabelPointingError) < 1, F.LabelPointingError.Text)
        F.Close()
    End Sub

    ''' <summary>
    ''' East and west stand 6 h from the meridian on either side of the pier: each move turns the
    ''' plate angle by 180 degrees. From the west target, the east one lies 12 h away: the error
    ''' wraps to the east.
    ''' </summary>
    <Fact>
    Public Sub PointingEastThenWestFlipsThePlateAngle()
        Dim F As ObvaNor.FormMain = Connected()
        ' Starting from 100, a flip gives (100 + 180) mod 360 = 280, and the flip back gives 460
        ' mod 360 = 100.
        ObvaNor.FormMain.PlateAngle = 100
        F.RadioButtonE.Checked = True
        F.ButtonTelescopeGo.PerformClick()
        WaitUntil(Function() F.LabelScopePierSide.Text = "Meridiano: Inverso" AndAlso Led(F.ButtonTelescopeGo).ToArgb() = Color.Lime.ToArgb())
        Assert.Equal(280, ObvaNor.FormMain.PlateAngle)
        Assert.Equal("Angolo di rotazione: 280.00°", F.LabelPlateAngle.Text)
        Assert.Equal("Declinazione: 45:00:00.00", F.LabelScopeDec.Text)
        Assert.True(Number(F.LabelPointingError) < 0.1, F.LabelPointingError.Text)

        F.RadioButtonW.Checked = True
        F.ButtonTelescopeGo.PerformClick()
        WaitUntil(Function() F.LabelScopePierSide.Text = "Meridiano: Normale" AndAlso Led(F.ButtonTelescopeGo).ToArgb() = Color.Lime.ToArgb())
        Assert.Equal(100, ObvaNor.FormMain.PlateAngle)
        Assert.True(Number(F.LabelPointingError) < 0.1, F.LabelPointingError.Text)

        F.RadioButtonE.Checked = True
        ' No Go click here: choosing east alone recomputes the error against the new target.
        WaitUntil(Function() F.LabelPointingError.Text.EndsWith("verso Est"))
        Assert.True(Number(F.LabelPointingError) > 179, F.LabelPointingError.Text)
        F.Close()
    End Sub

End Class

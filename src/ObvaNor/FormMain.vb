Imports System.Drawing.Drawing2D

Namespace ObvaNor
Public Class FormMain
    Dim MaxImApp As New MaxIm.Application                                       'gli oggetti MaxIm DL per la connessione
    Dim MaxImCam As New MaxIm.CCDCamera
    Dim AscomTelescope As ASCOM.DriverAccess.Telescope                          'l'oggetto ASCOM per la connessione al telescopio
    Dim TelescopeConnected As Boolean = False                                   'variabile per la connessione ASCOM al telescopio
    Dim AscomUtil As New ASCOM.Utilities.Util()                                 'l'utility per il telescopio ASCOM
    Dim AscomAstroUtils As New ASCOM.Astrometry.AstroUtils.AstroUtils()         'le utility ASCOM con funzioni astrometriche
    Dim AscomTransform As New ASCOM.Astrometry.Transform.Transform()            'le trasformazioni ASCOM per calcolare l'orientamento della camera
    Dim AscomNovas As New ASCOM.Astrometry.NOVAS.NOVAS31()
    Dim TelescopeName As String                                                 'nome del telescopio ASCOM
    ''' <summary>
    ''' PlateAngle is Shared and Public, so it is reachable without a FormMain instance.
    ''' ButtonManualRotation_Click assigns nothing itself and only redisplays the value once the
    ''' dialog returns OK.
    ''' </summary>
    Public Shared PlateAngle As Double                                          'angolo di rotazione dell'orientamento della camera
    Dim PlateScale As Double                                                    'scala di orientamento della camera ("/px)
    ''' <summary>
    ''' This is the baseline for detecting a meridian flip in TimerStatus_Tick.
    ''' </summary>
    Dim LastPierSide As ASCOM.DeviceInterface.PierSide                          'posizione del meridiano (lato del tubo: Est o Ovest)
    ''' <summary>
    ''' ButtonCancel sets this flag, and every acquisition loop polls it. Callers clear it before
    ''' starting.
    ''' </summary>
    Dim AbortImaging As Boolean                                                 'elimina il ciclo di scatto
    Dim StarCenter As Point                                                     'centro delle massa della stella selezionata
    Dim CameraBitmap As Bitmap                                                  'immagine catturata dalla camera
    Dim CameraGraph As Graphics                                                 'grafica dell'immagine della camera
    Dim StarPositionMinimumError As Double = 2.5                                'errore minimo ripetibilità posizionamento stella
    Dim StarPositionMaximumError As Double = 5                                  'errore massimo ripetibilità posizionamento stella
    ''' <summary>
    ''' (0,0) means no reference has been taken yet.
    ''' </summary>
    Dim FirstCentroid As PointF                                                 'misurazione del primo centro della stella
    Dim FirstTime As Double                                                     'tempo al primo centro della stella (ms)
    Dim ElapsedTime As Double                                                   'tempo trascorso dopo il primo centro della stella (sec)
    Dim DecDrift As Double                                                      'deriva polare (px)
    ''' <summary>
    ''' The value is signed, and the sign carries through SingleCorrection to set the arrow
    ''' direction.
    ''' </summary>
    Dim Correction As Double                                                    'correzione polare (pixel)
    Dim SingleCorrection As Double                                              'correzione singola (pixel)
    Dim CorrectionRepeat As Integer                                             'numero di correzioni
    Dim StarPosition As PointF                                                  'posizione della stella
    Dim DriftDraw As Boolean = False                                            'true --> correlazioni disegnate sull'immagine


    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "ObvaNor " & My.Application.Info.Version.ToString              'visualizza la versione nella barra del titolo della finestra
        Me.Top = Val(GetSetting("ObvaNor", "FormMain", "Top", "0"))           'retrieve the form position and size from the registry
        Me.Left = Val(GetSetting("ObvaNor", "FormMain", "Left", "0"))
        Me.Height = Val(GetSetting("ObvaNor", "FormMain", "Height", "600"))
        Me.Width = Val(GetSetting("ObvaNor", "FormMain", "Width", "800"))
        ' The window state is stored as the integer of FormWindowState.
        Me.WindowState = Val(GetSetting("ObvaNor", "FormMain", "WindowState", 0))
        TelescopeName = GetSetting("ObvaNor", "ASCOM", "Telescope ID", "")    'ottiene il nome dell'ultimo telescopio utilizzato dal registro
        ' The control limits this to 0.1–3600 s, and values outside that range throw.
        NumericExpTime.Value = Val(GetSetting("ObvaNor", "Camera", "ExpTime", 1))
        ButtonConnect.Enabled = TelescopeName <> ""                             'abilita la connessione se un telescopio è stato selezionato
        ' Any unrecognised value falls back to south.
        Select Case GetSetting("ObvaNor", "Telescope", "Star Az", "S")        'retrieve the azimut direction
            Case "S"
                RadioButtonS.Checked = True
            Case "W"
                RadioButtonW.Checked = True
            Case "E"
                RadioButtonE.Checked = True
            Case Else
                RadioButtonS.Checked = True
        End Select

        PlateAngle = Val(GetSetting("ObvaNor", "Last Data", "Position Angle", 0))     'ottiene i dati dell'ultimo plate solving
        PlateScale = Val(GetSetting("ObvaNor", "Last Data", "Image Scale", 0))
        ' NumericCrop accepts 480–65535, and a stored value outside that range makes this
        ' assignment throw.
        NumericCrop.Value = Val(GetSetting("ObvaNor", "Last Data", "Crop", 480))
        ' 0 is the default when no solve has been stored, so only a positive scale counts as valid
        ' data.
        If PlateScale > 0 Then                                                         'visualizza i dati di plate solving
            LabelPlateAngle.Text = "Angolo di rotazione: " & Format(PlateAngle, "0.00") & "°"
            LabelPlateScale.Text = "Scala: " & Format(PlateScale, "0.00") & " arcsec/px"
        Else
            LabelPlateAngle.Text = "Angolo di rotazione: N/D"
            LabelPlateScale.Text = "Scala: N/D"
        End If

        TimerStatus.Enabled = True                                              'abilita il timer del monitor

    End Sub

    Private Sub FormMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        TimerStatus.Enabled = False                                                     'disabilita l'utility del monitor
        AbortImaging = True                                                             'interrompe l'acquisizione in corso
        If TelescopeConnected And ButtonCancel.Enabled = False Then                     'disconnette il telescopio e la camera
            AscomTelescope.Dispose()
            MaxImCam.LinkEnabled = False
        End If

        ' This is a single-line If, so only the restore is conditional and the saves below always
        ' run. A minimized window is restored so it is not saved as minimized. It is then forced
        ' to Normal so Top/Left/Height/Width are the restored bounds, not the maximized ones.
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
            SaveSetting("ObvaNor", "FormMain", "WindowState", Me.WindowState)     'salva la posizione e la grandezza della finestra nel registro
            Me.WindowState = FormWindowState.Normal
            SaveSetting("ObvaNor", "FormMain", "Top", Me.Top.ToString)
            SaveSetting("ObvaNor", "FormMain", "Left", Me.Left.ToString)
            SaveSetting("ObvaNor", "FormMain", "Height", Me.Height.ToString)
            SaveSetting("ObvaNor", "FormMain", "Width", Me.Width.ToString)
            SaveSetting("ObvaNor", "Camera", "ExpTime", NumericExpTime.Value.ToString)
            SaveSetting("ObvaNor", "Camera", "Binning", NumericBinning.Value.ToString)
            SaveSetting("ObvaNor", "Last Data", "Position Angle", PlateAngle.ToString)
            SaveSetting("ObvaNor", "Last Data", "Image Scale", PlateScale.ToString)
            SaveSetting("ObvaNor", "Last Data", "Crop", NumericCrop.Value.ToString)

            ' Only one radio button can be checked, so exactly one value is written.
            If RadioButtonS.Checked Then                                                'salva la posizione di Azimut
                SaveSetting("ObvaNor", "Telescope", "Star Az", "S")
            End If
            If RadioButtonW.Checked Then
                SaveSetting("ObvaNor", "Telescope", "Star Az", "W")
            End If
            If RadioButtonE.Checked Then
                SaveSetting("ObvaNor", "Telescope", "Star Az", "E")
            End If

    End Sub

    Private Sub ButtonTelescopeSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTelescopeSelect.Click

        ' An empty result leaves Connect disabled, and it is also saved, so the next start has no
        ' telescope either.
        TelescopeName = ASCOM.DriverAccess.Telescope.Choose(TelescopeName)                                          'seleziona il telescopio
        SaveSetting("ObvaNor", "ASCOM", "Telescope ID", TelescopeName)                                            'salva il nome del telescopio nel registro
        ButtonConnect.Enabled = TelescopeName <> ""                                                                 'abilita il pulsante di connessione se un telescopio è stato selezionato

    End Sub

    Private Sub TimerStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick
        Dim cameraStatus As MaxIm.CameraStatusCode                                                                  'verifica lo stato della camera
        Try
            ' Any exception here, for instance before the camera is linked, is shown as a
            ' disconnected camera.
            cameraStatus = MaxImCam.CameraStatus
        Catch ex As Exception
            cameraStatus = MaxIm.CameraStatusCode.csError
        End Try

        Select Case cameraStatus
            Case MaxIm.CameraStatusCode.csIdle                                                                      'la camera è pronta
                LabelCameraStatus.Text = "Status: Camera pronta"
                ButtonConnect.Image = ImageListLed.Images("LedGreen")
            Case MaxIm.CameraStatusCode.csNoCamera, MaxIm.CameraStatusCode.csError                                  'camera non connessa o connessa ma senza driver
                LabelCameraStatus.Text = "Status: Camera non connessa"
                ButtonConnect.Image = ImageListLed.Images("LedBlack")
            Case MaxIm.CameraStatusCode.csExposing                                                                  'acquisizione immagine in corso
                LabelCameraStatus.Text = "Status: Esposizione in corso"
                ButtonConnect.Image = ImageListLed.Images("LedRed")
            Case MaxIm.CameraStatusCode.csExposingBias                                                              'bias in corso
                LabelCameraStatus.Text = "Status: Acquisizione di un Bias in corso"
                ButtonConnect.Image = ImageListLed.Images("LedRed")
            Case MaxIm.CameraStatusCode.csExposingDark                                                              'dark in corso
                LabelCameraStatus.Text = "Status: Acquisizione di un Dark in corso"
                ButtonConnect.Image = ImageListLed.Images("LedRed")
            Case MaxIm.CameraStatusCode.csReading                                                                   'la camera sta leggendo il CCD
                LabelCameraStatus.Text = "Status: Lettura del CCD"
                ButtonConnect.Image = ImageListLed.Images("LedYellow")
            Case MaxIm.CameraStatusCode.csDownloading                                                               'la camera sta scaricando l'immagine
                LabelCameraStatus.Text = "Status: Ricezione dei dati"
                ButtonConnect.Image = ImageListLed.Images("LedYellow")
            Case MaxIm.CameraStatusCode.csFlushing                                                                  'la camera sta svuotando il CCD
                LabelCameraStatus.Text = "Status: Svuotamento delle cariche del CCD"
                ButtonConnect.Image = ImageListLed.Images("LedYellow")
            Case MaxIm.CameraStatusCode.csFilterWheelMoving                                                         'la ruota filtri si sta movendo
                LabelCameraStatus.Text = "Status: Rotazione della ruota portafiltri"
                ButtonConnect.Image = ImageListLed.Images("LedYellow")
            Case MaxIm.CameraStatusCode.csDelay                                                                     'pausa
                LabelCameraStatus.Text = "Status: In pausa"
                ButtonConnect.Image = ImageListLed.Images("LedYellow")
            Case MaxIm.CameraStatusCode.csWaiting                                                                   'attesa
                LabelCameraStatus.Text = "Status: In attesa"
                ButtonConnect.Image = ImageListLed.Images("LedYellow")
            Case MaxIm.CameraStatusCode.csCameraBusy                                                                'camera occupata
                LabelCameraStatus.Text = "Status: Camera occupata"
                ButtonConnect.Image = ImageListLed.Images("LedYellow")
            Case Else
                LabelCameraStatus.Text = "Status: " & cameraStatus.ToString
                ButtonConnect.Image = ImageListLed.Images("LedBlue")
        End Select

        'temperatura del CCD
        Dim CcdTemp As Double
        Try
            CcdTemp = MaxImCam.Temperature
            ' Readings beyond ±100 °C are treated as invalid and shown as 0.
            If CcdTemp > 100 Or CcdTemp < -100 Then CcdTemp = 0
            LabelTemperature.Text = "Temperatura: " & Format(CcdTemp, "0.00") & "° Celsius"
        Catch ex As Exception
            LabelTemperature.Text = "Temperatura: N/D"
        End Try

        'Potenza della cella di Peltier
        Try
            LabelPeltier.Text = "Cella di Peltier: " & Format(MaxImCam.CoolerPower, "0") & "%"
        Catch ex As Exception
            LabelPeltier.Text = "Cella di Peltier: N/D"
        End Try

        'telescopio ASCOM
        If TelescopeConnected Then
            LabelScopeRa.Text = "Ascensione retta: " & AscomUtil.HoursToHMS(AscomTelescope.RightAscension, ":", ":", "", 2)
            LabelScopeDec.Text = "Declinazione: " & AscomUtil.DegreesToDMS(AscomTelescope.Declination, ":", ":", "", 2)
            LabelScopeAz.Text = "Azimut: " & AscomUtil.DegreesToDMS(AscomTelescope.Azimuth, ":", ":", "", 2)
            LabelScopeAlt.Text = "Altezza: " & AscomUtil.DegreesToDMS(AscomTelescope.Altitude, ":", ":", "", 2)
            Select Case AscomTelescope.SideOfPier
                Case ASCOM.DeviceInterface.PierSide.pierEast : LabelScopePierSide.Text = "Meridiano: Normale"
                Case ASCOM.DeviceInterface.PierSide.pierWest : LabelScopePierSide.Text = "Meridiano: Inverso"
                Case Else : LabelScopePierSide.Text = "Meridiano: N/D"
            End Select

            'verifica se il telescopio ha invertito il lato del meridiano e allora aggiorna l'angolo dell'immagine
            If AscomTelescope.SideOfPier <> LastPierSide Then
                ' A meridian flip turns the camera 180° relative to the sky, so the angle is
                ' shifted by 180 and wrapped (250 → 70). This stays within 0–360 only if
                ' PlateAngle was already below 360.
                Dim NewAngle As Double = PlateAngle + 180.0#
                If NewAngle >= 360.0# Then NewAngle -= 360.0#
                PlateAngle = NewAngle
                LabelPlateAngle.Text = "Angolo di rotazione: " & Format(PlateAngle, "0.00") & "°"
                LastPierSide = AscomTelescope.SideOfPier
            End If

            LabelSideralTime.Text = "Ora siderale: " & AscomUtil.HoursToHMS(AscomTelescope.SiderealTime, ":", ":", "", 2)

            'calcola l'errore di puntamento
            Dim PointingError As Double
            ' ConditionHA wraps the hour angle into ±12 h, and ×15 turns hours into degrees. For
            ' E, a star at HA −6 h scores zero: with LST 10 h and RA 16 h, −6 + 6 = 0. For W the
            ' target is HA +6 h.
            If RadioButtonS.Checked Then PointingError = AscomAstroUtils.ConditionHA(AscomTelescope.SiderealTime - AscomTelescope.RightAscension) * 15
            If RadioButtonE.Checked Then PointingError = AscomAstroUtils.ConditionHA(AscomTelescope.SiderealTime - AscomTelescope.RightAscension + 6) * 15
            If RadioButtonW.Checked Then PointingError = AscomAstroUtils.ConditionHA(AscomTelescope.SiderealTime - AscomTelescope.RightAscension - 6) * 15
            If PointingError < 0 Then
                LabelPointingError.Text = "Errore: " & Format(Math.Abs(PointingError), "0.00") & "° verso Est"
            Else
                LabelPointingError.Text = "Errore: " & Format(Math.Abs(PointingError), "0.00") & "° verso Ovest"
            End If

            If AscomTelescope.Slewing Then                                                                                      'verifica se il telescopio sta viaggiando
                ButtonTelescopeGo.Image = ImageListLed.Images("LedYellow")
            Else
                ' Outside 1° of the target position the LED is red. During a slew it stays yellow
                ' regardless.
                If Math.Abs(PointingError) > 1 Then ButtonTelescopeGo.Image = ImageListLed.Images("LedRed") Else ButtonTelescopeGo.Image = ImageListLed.Images("LedGreen")
            End If
        Else
            LabelScopeRa.Text = "Ascensione retta: N/D"
            LabelScopeDec.Text = "Declinazione: N/D"
            LabelScopeAz.Text = "Azimut: N/D"
            LabelScopeAlt.Text = "Altezza: N/D"
            LabelScopePierSide.Text = "Meridiano: N/D"
            LabelSideralTime.Text = "Ora siderale: N/D"
            LabelPointingError.Text = "Errore: N/D"
        End If

    End Sub

    Private Sub ButtonTelescopeGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTelescopeGo.Click

        If AscomTelescope.AtPark Then AscomTelescope.Unpark()                                                                   'starta il tracking
        AscomTelescope.Tracking = True

        If RadioButtonS.Checked Then                                                                                            'punto a Sud
            ' This converts azimuth 180°, altitude 45° to apparent RA/Dec using the site values
            ' copied from the mount at connect time.
            AscomTransform.SetAzimuthElevation(180, 45)
            AscomTelescope.SlewToCoordinatesAsync(AscomTransform.RAApparent, AscomTransform.DECApparent)
        End If

        If RadioButtonE.Checked Then                                                                                            'punto a 6 oreAR verso Est
            ' ConditionRA wraps LST + 6 h into 0–24 h. An RA six hours ahead of LST puts the
            ' target at hour angle −6 h, on the east side, at declination 45°.
            AscomTelescope.SlewToCoordinatesAsync(AscomAstroUtils.ConditionRA(AscomTelescope.SiderealTime + 6), 45)
        End If

        If RadioButtonW.Checked Then                                                                                            'punto a 6 oreAR verso Ovest
            ' LST − 6 h gives hour angle +6 h, on the west side.
            AscomTelescope.SlewToCoordinatesAsync(AscomAstroUtils.ConditionRA(AscomTelescope.SiderealTime - 6), 45)
        End If

    End Sub

    Private Sub NumericBinning_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericBinning.ValueChanged
        ' Example: a 1024-row sensor at bin 2 gives 512, enough for the 480 minimum. 800 rows at
        ' bin 2 give 400, and the crop is disabled. This reads CameraYSize, so the camera must be
        ' linked, and only the Y size is checked.
        Dim CropMaximum As Integer = Convert.ToInt32(MaxImCam.CameraYSize / NumericBinning.Value)               'calcola la dimensione massima del crop
        If CropMaximum >= 480 Then                                                                              'verifica se il crop è disponibile
            NumericCrop.Enabled = True
            NumericCrop.Maximum = CropMaximum
        Else
            NumericCrop.Enabled = False
        End If
    End Sub

    Private Sub CheckBoxCooler_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxCooler.CheckedChanged
        If CheckBoxCooler.Enabled Then MaxImCam.CoolerOn = CheckBoxCooler.Checked
    End Sub

    Private Sub NumericSetPoint_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericSetPoint.ValueChanged
        If NumericSetPoint.Enabled Then MaxImCam.TemperatureSetpoint = Convert.ToDouble(NumericSetPoint.Value)
    End Sub

    Private Sub ButtonConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConnect.Click

        ' Disconnect does nothing while an acquisition runs, which is whenever ButtonCancel is
        ' enabled.
        If TelescopeConnected Then                                                                          'verifica se la camera e il telescopio sono già connessi
            If ButtonCancel.Enabled = False Then
                AscomTelescope.Tracking = False                                                                 'disattiva il tracking
                MaxImCam.LinkEnabled = False
                MaxImApp.TelescopeConnected = False
                SaveSetting("ObvaNor", "Camera", "ExpTime", NumericExpTime.Value.ToString)                    'salva l'ultima impostazione nel registro
                SaveSetting("ObvaNor", "Camera", "Binning", NumericBinning.Value.ToString)
                GroupBoxTelescope.Enabled = False                                                               'disabilita gli elementi del gruppo
                GroupBoxCamera.Enabled = False
                GroupBoxPlateSolving.Enabled = False
                GroupBoxAnalysis.Enabled = False
                AscomTelescope.Dispose()                                                                        'disconnette il telescopio ASCOM
                AscomTelescope = Nothing
                TelescopeConnected = False
                ButtonTelescopeSelect.Enabled = True                                                            'abilita la selezione del telescopio
            End If
        Else
            Try
                ' The camera is linked first because setting NumericBinning below fires
                ' NumericBinning_ValueChanged, which reads CameraYSize.
                MaxImCam.LinkEnabled = True                                                                         'connette la camera MaxIm DL
                AscomTelescope = New ASCOM.DriverAccess.Telescope(TelescopeName)                                    'crea la connessione al telescopio con il suo nome ASCOM
                AscomTelescope.Connected = True
                MaxImApp.TelescopeConnected = True                                                                  'imposta il telescopio come connesso a MaxIm DL
                AscomTransform.SiteLatitude = AscomTelescope.SiteLatitude
                AscomTransform.SiteLongitude = AscomTelescope.SiteLongitude
                AscomTransform.SiteElevation = AscomTelescope.SiteElevation
                AscomTransform.SiteTemperature = 0
                If AscomTelescope.AtPark Then AscomTelescope.Unpark()                                               'non può attivare il tracking se il telescopio è parcheggiato
                AscomTelescope.Tracking = True                                                                      'starta il tracking
                TelescopeConnected = True
                ' This records the current side as the baseline. Otherwise the first status tick
                ' could compare against a stale or default value and flip PlateAngle by 180°
                ' without any move.
                LastPierSide = AscomTelescope.SideOfPier

                Try                                                                                                 'aggiorna il binning
                    ' A stored binning outside the control's 1–2 range throws and falls back to 1.
                    NumericBinning.Value = Val(GetSetting("ObvaNor", "Camera", "Binning", "1"))
                Catch ex As Exception
                    NumericBinning.Value = 1
                End Try

                'configura la ruota portafiltri
                ComboBoxFilter.Items.Clear()
                If MaxImCam.HasFilterWheel Then

                    'compila la tabella dei filtri comuni
                    For Each FilterName As Object In MaxImCam.FilterNames
                        ComboBoxFilter.Items.Add(FilterName)
                    Next

                    'aggiorna il filtro della camera nella tabella
                    Try
                        ' A filter index outside the list throws and selects the first entry.
                        ComboBoxFilter.SelectedIndex = MaxImCam.Filter
                    Catch ex As Exception
                        ComboBoxFilter.SelectedIndex = 0
                    End Try
                    ComboBoxFilter.Enabled = True
                Else
                    ComboBoxFilter.Enabled = False
                End If

                'aggiorna la temperatura del CCD
                Try
                    ' While the control is still disabled, its ValueChanged handler does not write
                    ' back, so this only mirrors the camera.
                    NumericSetPoint.Value = MaxImCam.TemperatureSetpoint
                    NumericSetPoint.Enabled = True
                Catch ex As Exception
                    NumericSetPoint.Enabled = False
                End Try

                'aggiorna il cooler
                Try
                    ' The cooler works the same way: CheckedChanged writes to the camera only when
                    ' the box is enabled.
                    CheckBoxCooler.Checked = MaxImCam.CoolerOn
                    CheckBoxCooler.Enabled = True
                Catch ex As Exception
                    CheckBoxCooler.Enabled = False
                End Try

                'aggiorna il crop
                Dim CropMaximum As Integer = Convert.ToInt32(MaxImCam.CameraYSize / NumericBinning.Value)           'calcola la dimensione massima del crop
                If CropMaximum >= 480 Then                                                                          'verifica se il crop è disponibile
                    NumericCrop.Enabled = True
                    NumericCrop.Maximum = CropMaximum
                End If

                NumericBinning.Enabled = True
                NumericExpTime.Enabled = True
                NumericCrop.Enabled = True
                ButtonTake.Enabled = True
                ButtonTakeLoop.Enabled = True
                ButtonTelescopeSelect.Enabled = False
                GroupBoxTelescope.Enabled = True
                GroupBoxCamera.Enabled = True
                GroupBoxPlateSolving.Enabled = True
                GroupBoxAnalysis.Enabled = True
            Catch ex As Exception
                MaxImCam.LinkEnabled = False
                MaxImApp.TelescopeConnected = False
                If AscomTelescope IsNot Nothing Then
                    AscomTelescope.Connected = False
                    AscomTelescope.Dispose()                                                                    'rilascia il driver del telescopio
                    AscomTelescope = Nothing
                End If
                GroupBoxTelescope.Enabled = False
                GroupBoxCamera.Enabled = False
                GroupBoxPlateSolving.Enabled = False
                GroupBoxAnalysis.Enabled = False
                TelescopeConnected = False
                Call MsgBox(Err.Description, vbCritical, "Errore " & Err.Number.ToString)
            End Try
        End If

    End Sub

    Private Sub ButtonTake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTake.Click

        ' Binning is set before SetFullFrame so that NumX/NumY below are in binned pixels.
        MaxImCam.BinX = Convert.ToInt16(NumericBinning.Value)                            'imposta il binning X e Y
        MaxImCam.BinY = Convert.ToInt16(NumericBinning.Value)
        MaxImCam.SetFullFrame()                                                          'reimposta il frame sull'area totale

        If MaxImCam.NumX < 480 Or MaxImCam.NumY < 480 Then                               'verifica la dimensione minima
            Call MsgBox("ObvaNor non può funzionare se la dimensione dell'immagine non è almeno di 480x480 pixel", vbCritical, "Errore!")
            Exit Sub
        End If

        ' This centres the square crop on the sensor. Example: 1600 px wide, bin 1, crop 480 →
        ' (1600 − 480) / 2 = 560.
        MaxImCam.StartX = Convert.ToInt16(((MaxImCam.CameraXSize / NumericBinning.Value) - NumericCrop.Value) / 2)     'imposta il crop
        MaxImCam.StartY = Convert.ToInt16(((MaxImCam.CameraYSize / NumericBinning.Value) - NumericCrop.Value) / 2)
        MaxImCam.NumX = Convert.ToInt16(NumericCrop.Value)
        MaxImCam.NumY = Convert.ToInt16(NumericCrop.Value)

        MaxImApp.CloseAll()                                                                 'chiude i documenti di MaxIm DL
        AbortImaging = False
        ButtonCancel.Enabled = True
        ButtonTake.Enabled = False
        ButtonTakeLoop.Enabled = False
        NumericExpTime.Enabled = False
        NumericCrop.Enabled = False
        NumericBinning.Enabled = False
        ComboBoxFilter.Enabled = False
        PictureBoxCamera.Cursor = Cursors.WaitCursor
        Cursor = Cursors.WaitCursor
        Call TakeImage(Convert.ToDouble(NumericExpTime.Value), Convert.ToInt16(NumericBinning.Value))       'acquisisce un'immagine
        Cursor = Cursors.Default
        PictureBoxCamera.Cursor = Cursors.Cross
        NumericExpTime.Enabled = True
        NumericCrop.Enabled = True
        NumericBinning.Enabled = True
        ComboBoxFilter.Enabled = True
        ButtonCancel.Enabled = False
        ButtonTake.Enabled = True
        ButtonTakeLoop.Enabled = True
        PictureBoxCamera.Enabled = True

    End Sub

    Private Sub ButtonTakeLoop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTakeLoop.Click

        MaxImCam.BinX = Convert.ToInt16(NumericBinning.Value)                            'imposta il binning X e Y
        MaxImCam.BinY = Convert.ToInt16(NumericBinning.Value)
        MaxImCam.SetFullFrame()                                                          'garantisce che il frame sia sull'intera area

        If MaxImCam.NumX < 480 Or MaxImCam.NumY < 480 Then                               'verifica la dimensione minima
            Call MsgBox("ObvaNor non può funzionare se la dimensione dell'immagine non è almeno di 480x480 pixel", vbCritical, "Errore!")
            Exit Sub
        End If

        MaxImCam.StartX = Convert.ToInt16(((MaxImCam.CameraXSize / NumericBinning.Value) - NumericCrop.Value) / 2)     'imposta il crop
        MaxImCam.StartY = Convert.ToInt16(((MaxImCam.CameraYSize / NumericBinning.Value) - NumericCrop.Value) / 2)
        MaxImCam.NumX = Convert.ToInt16(NumericCrop.Value)
        MaxImCam.NumY = Convert.ToInt16(NumericCrop.Value)

        MaxImApp.CloseAll()                                                         'chiude i documenti di MaxIm DL
        AbortImaging = False

        ButtonTake.Enabled = False                                                  'disabilita l'avvio manuale e abilita l'interruzione brusca
        ButtonTakeLoop.Enabled = False
        ButtonCancel.Enabled = True
        NumericExpTime.Enabled = False
        NumericCrop.Enabled = False
        NumericBinning.Enabled = False
        ComboBoxFilter.Enabled = False
        Cursor = Cursors.WaitCursor
        PictureBoxCamera.Cursor = Cursors.WaitCursor
        TimerLoop.Enabled = True                                                   'avvia l'acquisizione continua

    End Sub

    Private Sub PictureBoxCamera_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxCamera.MouseUp

        ' Clicks are ignored while any acquisition runs.
        If ButtonCancel.Enabled = False Then                                            'nessuna acquisizione in corso

            ' TimerStar uses a 255×255 window with the click 127 px from each side, so a click
            ' closer than 127 px to an edge would put the window outside the crop. The red frame
            ' drawn in TakeImage marks the same limits.
            If e.X < 127 Or e.X > (PictureBoxCamera.Width - 128) Or e.Y < 127 Or e.Y > (PictureBoxCamera.Height - 128) Then                  'annulla la stella al bordo della selezione
                Call MsgBox("La stella selezionata si trova troppo vicino al bordo dell'immagine", vbCritical, "Operazione annullata!")
                Exit Sub
            End If

            DriftDraw = False                                                                           'interrompe il disegno
            ButtonDrift.Image = ImageListLed.Images("LedBlack")
            ButtonDrift.Enabled = False
            MaxImApp.CloseAll()                                                                         'chiude i documenti di MaxIm DL
            PictureBoxCamera.Enabled = False
            AbortImaging = False
            ButtonTake.Enabled = False                                                                  'disabilita l'avvio manuale
            ButtonTakeLoop.Enabled = False                                                              'disabilita il loop
            ButtonCancel.Enabled = True                                                                 'abilita la cancellazione brusca
            NumericExpTime.Enabled = False
            NumericCrop.Enabled = False
            NumericBinning.Enabled = False
            ComboBoxFilter.Enabled = False
            ' PictureBoxCamera is sized to the image, so mouse pixels equal crop pixels. Adding
            ' the crop offset (same formula as StartX in ButtonTake_Click) gives full-frame binned
            ' coordinates. Example: 1600 px wide, bin 1, crop 480, click at 200 → 200 + 560 = 760.
            ' StarCenter is a Point, so half pixels are rounded.
            StarCenter.X = e.Location.X + ((MaxImCam.CameraXSize / MaxImCam.BinX) - Convert.ToDouble(NumericCrop.Value)) / 2             'calcola il centro della stella
            StarCenter.Y = e.Location.Y + ((MaxImCam.CameraYSize / MaxImCam.BinY) - Convert.ToDouble(NumericCrop.Value)) / 2

            AbortImaging = False
            Cursor = Cursors.WaitCursor
            TimerStar.Enabled = True

        End If

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        ButtonCancel.Enabled = False                                                        'preimposta il pulsante Cancel per prevenire ulteriori tentativi
        AbortImaging = True                                                                 'elimina il ciclo di scatto

    End Sub

    ''' <summary>
    ''' TakeImage exposes one frame, waits for it, shows it and draws the overlay. If AbortImaging
    ''' is set during the exposure it returns without touching the display.
    ''' </summary>
    Private Sub TakeImage(ByVal ExpTime As Double, ByVal Binning As Short)

        MaxImCam.BinX = Binning                                                          'imposta il binning X e Y
        MaxImCam.BinY = Binning

        If MaxImCam.HasFilterWheel Then                                                  'imposta la ruota portafiltri
            MaxImCam.Expose(ExpTime, 1, ComboBoxFilter.SelectedIndex)                    'avvia l'azione di scatto
        Else
            MaxImCam.Expose(ExpTime, 1)                                                  'avvia l'azione di scatto senza ruota portafiltri
        End If

        Do
            ' WaitForMilliseconds keeps processing window messages, which is how a Cancel click
            ' can set AbortImaging while this loop runs.
            AscomUtil.WaitForMilliseconds(50)                                            'evita l'utilizzo intensivo della CPU
            If AbortImaging Then
                MaxImCam.AbortExposure()                                                 'annulla l'esposizione se richiesto
                Exit Sub
            End If
        Loop Until MaxImCam.ImageReady                                                   'attende il completamento

        Do
            AscomUtil.WaitForMilliseconds(50)                                            'assicura che la camera è in stato Idle prima di tentare di acquisire l'immagine
        Loop Until MaxImCam.CameraStatus = MaxIm.CameraStatusCode.csIdle
        AscomUtil.WaitForMilliseconds(50)

        ' This must run before the drawing below: it sizes the picture box and creates the
        ' CameraBitmap the overlay is drawn on.
        ShowMaxImDoc(MaxImApp.FirstDocument)                                             'mostra il documento di MaxIm DL

        CameraGraph = Graphics.FromImage(CameraBitmap)                                   'disegna i risultati del calcolo

        If DriftDraw Then
            Dim CorrectionPoint, LineStart, LineEnd As PointF

            ' The star is taken to be at the image centre, not at a measured centroid.
            StarPosition.X = MaxImApp.FirstDocument.XSize / 2                            'ottiene la posizione della stella
            StarPosition.Y = MaxImApp.FirstDocument.YSize / 2
            Call Circle(StarPosition, Pens.Red)

            If RadioButtonS.Checked Then                                                 'aggiorna la coordinata X e Y del cerchio
                ' South adds the projected step and east/west subtract it, so the arrow points the
                ' opposite way on the image for the two kinds of target.
                CorrectionPoint.X = StarPosition.X + DistanceX(SingleCorrection)
                CorrectionPoint.Y = StarPosition.Y + DistanceY(SingleCorrection)
            Else
                CorrectionPoint.X = StarPosition.X - DistanceX(SingleCorrection)
                CorrectionPoint.Y = StarPosition.Y - DistanceY(SingleCorrection)
            End If
            Call Circle(CorrectionPoint, Pens.LightGreen)

            LineStart.X = StarPosition.X                                                 'aggiorna la freccia gialla
            LineStart.Y = StarPosition.Y
            LineEnd.X = CorrectionPoint.X
            LineEnd.Y = CorrectionPoint.Y
            CameraGraph.SmoothingMode = SmoothingMode.AntiAlias
            CameraGraph.DrawLine(Pens.Yellow, LineStart, LineEnd)
            CameraGraph.SmoothingMode = SmoothingMode.Default

            Dim MyFont As New Font("Arial", 32, FontStyle.Bold)                          'disegna il numero di correzioni
            Dim MyBrush As New SolidBrush(Color.Magenta)
            CameraGraph.DrawString(CorrectionRepeat.ToString & "x", MyFont, MyBrush, 10, 10)
            MyFont.Dispose()
            MyBrush.Dispose()
        Else
            ' Outside drift mode, the red frame marks where a click is accepted, with a 127 px
            ' margin on each side as in PictureBoxCamera_MouseUp.
            CameraGraph.DrawRectangle(Pens.Red, 127, 127, MaxImCam.NumX - 255, MaxImCam.NumY - 255)
        End If

        CameraGraph.Dispose()
        PictureBoxCamera.Image = CameraBitmap                                            'mostra il bitmap modificato

    End Sub

    Private Sub TimerLoop_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLoop.Tick

        ' The timer only starts the loop. It is switched off first so the whole loop runs inside
        ' this single tick without re-entry.
        TimerLoop.Enabled = False
        Do Until AbortImaging

            Call TakeImage(Convert.ToDouble(NumericExpTime.Value), Convert.ToInt16(NumericBinning.Value))       'acquisisce un'immagine
            My.Application.DoEvents()                                                                           'permette la ricezione dell'evento click del pulsante
            AscomUtil.WaitForMilliseconds(100)

        Loop

        Cursor = Cursors.Default
        PictureBoxCamera.Cursor = Cursors.Cross
        NumericExpTime.Enabled = True
        NumericCrop.Enabled = True
        NumericBinning.Enabled = True
        ComboBoxFilter.Enabled = True
        ButtonCancel.Enabled = False
        ButtonTake.Enabled = True
        ButtonTakeLoop.Enabled = True
        PictureBoxCamera.Enabled = True

    End Sub

    Private Sub TimerStar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStar.Tick
        Dim Statistics As Object, StarPoint As Point
        Dim LineOffset As Short

        ' This timer is one-shot, like TimerLoop.
        TimerStar.Enabled = False
        ButtonReset.Enabled = True
        FirstCentroid.X = 0                                                              'reimposta gli errori
        FirstCentroid.Y = 0

        ' StarCenter is in full-frame binned pixels, so this subframe is 255 px square around the
        ' clicked point, with the star at 127,127 inside it.
        MaxImCam.StartX = StarCenter.X - 127                                             'imposta l'immagine  intorno al centro della stella
        MaxImCam.StartY = StarCenter.Y - 127
        MaxImCam.NumX = 255
        MaxImCam.NumY = 255
        StarPoint.X = 127                                                                'centro della stella attuale nell'area dell'immagine
        StarPoint.Y = 127

        ' If Cancel was pressed before this tick, measurement is skipped and only the frame is
        ' restored.
        If AbortImaging = False Then

            Do Until AbortImaging                                                        'mantiene l'analisi finché non viene annullata
                Call TakeImage(Convert.ToDouble(NumericExpTime.Value), Convert.ToInt16(NumericBinning.Value))   'acquisisce un'immagine
                If AbortImaging Then Exit Do                                             'esposizione annullata: nessuna immagine da misurare
                Dim Settings(2) As Integer
                Settings(0) = 40                                                         'sogliatura
                Settings(1) = 5                                                          'raggio interno
                Settings(2) = 5                                                          'raggio esterno
                ' Elements 6 and 7 of the result are used as the centroid X and Y inside the
                ' subframe. StarPoint tells CalcInformation where to look.
                Statistics = MaxImApp.FirstDocument.CalcInformation(StarPoint.X, StarPoint.Y, Settings)         'misura il centro della stella

                ' (0,0) is the "no reference yet" marker. ButtonReset writes it back, so the next
                ' frame becomes the new zero point and the time restarts.
                If FirstCentroid.X = 0 And FirstCentroid.Y = 0 Then                      'imposta l'errore zero al primo centro della stella
                    ' TickCount is in milliseconds, and ElapsedTime below converts it to seconds.
                    FirstTime = My.Computer.Clock.TickCount                              'registra il tempo corrente
                    FirstCentroid.X = Statistics(6)
                    FirstCentroid.Y = Statistics(7)
                Else

                    ElapsedTime = (My.Computer.Clock.TickCount - FirstTime) / 1000       'aggiorna gli errori correnti
                    LabelTime.Text = "Tempo: " & Format(ElapsedTime, "0.0") & " sec"
                    Dim CentroidError As PointF                                          'calcola l'errore della stella
                    CentroidError.X = Statistics(6) - FirstCentroid.X                    'PointF è di tipo Single
                    CentroidError.Y = Statistics(7) - FirstCentroid.Y

                    ' Centroids must stay 40 px inside the 255 px window. This check runs only
                    ' after the reference frame, so the first centroid is not bounded.
                    If (Statistics(6) < 40 Or Statistics(6) > 215 Or Statistics(7) < 40 Or Statistics(7) > 215) Then
                        Call MsgBox("La stella si è avvicinata troppo al bordo dell'immagine", vbExclamation, "Analisi interrotta")    'la stella è sul bordo della foto
                        Exit Do
                    End If

                    ' Rotating the centroid shift by PlateAngle turns camera X/Y into sky axes.
                    ' Only the Y component is kept as declination drift, so a wrong PlateAngle
                    ' mixes the other axis into the result.
                    DecDrift = Rotate(CentroidError, PlateAngle).Y                                                                      'calcola la deriva polare
                    LabelDrift.Text = "Deriva: " & Format(DecDrift, "0.0000") & " px"
                    LabelDriftRate.Text = "Velocità: " & Format(DecDrift / ElapsedTime, "0.0000") & " px/sec"
                    If RadioButtonS.Checked Then
                        ' 86164 s is one sidereal day, so the sine term is the angle the sky has
                        ' turned since the first centroid. Example: 2 px of drift after 300 s
                        ' gives sin(0.0219) ≈ 0.0219, about 91 px of correction when altitude and
                        ' latitude are equal. Short elapsed times make the divisor tiny, so early
                        ' readings swing widely.
                        Correction = DecDrift * (Math.Cos(DegToRad(AscomTelescope.Altitude)) / Math.Cos(DegToRad(AscomTelescope.SiteLatitude))) / Math.Sin(2 * Math.PI * ElapsedTime / 86164)                    'correzione equivalente di azimut
                        LabelCorrection.Text = "Correzione: " & Format(Math.Round(Correction), "0") & " px"
                        If DecDrift < 0 Then LabelDirection.Text = "Direzione: Azimut in senso orario" Else LabelDirection.Text = "Direzione: Azimut in senso antiorario"
                    Else
                        ' This uses the same time term as the south case, scaled by
                        ' sin(declination). At declination 0 the correction is 0 whatever the
                        ' drift.
                        Correction = DecDrift * Math.Sin(DegToRad(AscomTelescope.Declination)) / Math.Sin(2 * Math.PI * ElapsedTime / 86164)   'correzione di altezza
                        LabelCorrection.Text = "Correzione: " & Format(Math.Round(Correction), "0") & " px"
                        If RadioButtonE.Checked Then
                            If DecDrift < 0 Then LabelDirection.Text = "Direzione: Diminuire l'altezza" Else LabelDirection.Text = "Direzione: Aumentare l'altezza"
                        Else
                            If DecDrift < 0 Then LabelDirection.Text = "Direzione: Aumentare l'altezza" Else LabelDirection.Text = "Direzione: Diminuire l'altezza"
                        End If
                    End If

                End If

                ' The search point follows the star from frame to frame, while the subframe itself
                ' stays where it was placed.
                StarPoint.X = Math.Round(Statistics(6))                                                     'riporta i centri della stella all'interno dell'immagine
                StarPoint.Y = Math.Round(Statistics(7))

                'disegna segni attorno al centro della stella
                CameraGraph = Graphics.FromImage(CameraBitmap)                                              'disegna l'immagine
                ' Three parallel lines per arm (offsets −1, 0, +1) give a 3 px thick crosshair.
                ' Each arm runs from 10 to 40 px off the centre, leaving the star uncovered.
                For LineOffset = -1 To 1
                    CameraGraph.DrawLine(Pens.Red, StarPoint.X - 40, StarPoint.Y + LineOffset, StarPoint.X - 10, StarPoint.Y + LineOffset)
                    CameraGraph.DrawLine(Pens.Red, StarPoint.X + LineOffset, StarPoint.Y - 40, StarPoint.X + LineOffset, StarPoint.Y - 10)
                    CameraGraph.DrawLine(Pens.Red, StarPoint.X + 40, StarPoint.Y + LineOffset, StarPoint.X + 10, StarPoint.Y + LineOffset)
                    CameraGraph.DrawLine(Pens.Red, StarPoint.X + LineOffset, StarPoint.Y + 40, StarPoint.X + LineOffset, StarPoint.Y + 10)
                Next

                CameraGraph.Dispose()
                PictureBoxCamera.Image = CameraBitmap                                                       'mostra il bitmap modificato
                PictureBoxCamera.Refresh()
                My.Application.DoEvents()                                                                   'permette la ricezione dell'evento click del pulsante
                AscomUtil.WaitForMilliseconds(100)

            Loop

        End If

        ' The flag is cleared first so the restoring exposure below is not aborted at once by the
        ' same flag that ended the loop.
        AbortImaging = False
        ' SetFullFrame runs before the crop is re-applied, as in ButtonTake_Click, so the 255 px
        ' subframe does not persist.
        MaxImCam.SetFullFrame()                                                                                                         'reimposta il frame sull'area totale
        MaxImCam.StartX = Convert.ToInt16(((MaxImCam.CameraXSize / NumericBinning.Value) - NumericCrop.Value) / 2)                      'reimposta il crop
        MaxImCam.StartY = Convert.ToInt16(((MaxImCam.CameraYSize / NumericBinning.Value) - NumericCrop.Value) / 2)
        MaxImCam.NumX = Convert.ToInt16(NumericCrop.Value)
        MaxImCam.NumY = Convert.ToInt16(NumericCrop.Value)
        Call TakeImage(Convert.ToDouble(NumericExpTime.Value), Convert.ToInt16(NumericBinning.Value))       'acquisisce un'immagine
        ButtonReset.Enabled = False
        PictureBoxCamera.Enabled = True
        ButtonCancel.Enabled = False
        ButtonTake.Enabled = True
        ButtonTakeLoop.Enabled = True
        NumericExpTime.Enabled = True
        NumericCrop.Enabled = True
        NumericBinning.Enabled = True
        ComboBoxFilter.Enabled = True
        ButtonDrift.Enabled = True
        Cursor = Cursors.Default

    End Sub

    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click

        FirstCentroid.X = 0
        FirstCentroid.Y = 0

    End Sub

    Public Sub ShowMaxImDoc(ByVal MaxImDoc As MaxIm.Document)

        ' Keeping the box the same size as the image makes mouse coordinates equal image pixels,
        ' which star selection relies on.
        PictureBoxCamera.Width = MaxImDoc.XSize                                                        'regola la grandezza della PictureBoxCamera
        PictureBoxCamera.Height = MaxImDoc.YSize

        Dim Stream() As Byte = MaxImDoc.StretchedBMP                                                   'riporta l'immagine nella classe Bitmap
        ' A BMP file is this 14-byte file header followed by the bytes MaxIm returns. The header
        ' holds "BM", the total file size as four little-endian bytes, four reserved zeros, and
        ' then the pixel-data offset 54 (14 here plus a 40-byte info header).
        Dim StreamHex As String = "00000000" & Hex(Stream.Length + 14)                                 'aggiunge una testata BMP di 14 byte alla sequenza
        StreamHex = Microsoft.VisualBasic.Strings.Right(StreamHex, 8)
        ' Mid reads the 8-digit hex size in pairs from the right, so the least significant byte
        ' comes first. Example: a 1000-byte stream gives 1014 = "000003F6", stored as F6 03 00 00.
        ' The offset 54 takes the stream to start with a 40-byte info header and no palette.
        Dim Header As Byte() = {66, 77, Math.Round(Val("&H" & Mid(StreamHex, 7, 2))),
            Math.Round(Val("&H" & Mid(StreamHex, 5, 2))), Math.Round(Val("&H" & Mid(StreamHex, 3, 2))),
            Math.Round(Val("&H" & Mid(StreamHex, 1, 2))), 0, 0, 0, 0, 54, 0, 0, 0}
        ' VB array bounds are inclusive, so this buffer holds Stream.Length + 15 bytes. The last
        ' byte stays zero and is not counted in the size written to the header.
        Dim StreamBMP(Stream.Length + 14) As Byte
        Header.CopyTo(StreamBMP, 0)
        Stream.CopyTo(StreamBMP, 14)
        Dim ImageConvert As New ImageConverter()
        If CameraBitmap IsNot Nothing Then CameraBitmap.Dispose()                                      'rilascia l'immagine precedente
        CameraBitmap = ImageConvert.ConvertFrom(StreamBMP)

        PictureBoxCamera.Image = CameraBitmap                                                           'visualizza l'immagine convertita

    End Sub

    ''' <summary>
    ''' Rotate turns a planar point by Rotation degrees about the z axis through NOVAS Spin. Z is
    ''' set to 0 and its output is ignored.
    ''' </summary>
    Private Function Rotate(ByVal Centroid As PointF, ByVal Rotation As Double) As PointF
        Dim InputCoordinates(2), OutputCoordinates(2) As Double
        Dim ReturnValue As PointF

        InputCoordinates(0) = Centroid.X                                    'importa le coordinate X e Y nell'input
        InputCoordinates(1) = Centroid.Y
        InputCoordinates(2) = 0
        AscomNovas.Spin(Rotation, InputCoordinates, OutputCoordinates)      'chiama la routine NOVAS3 Spin per effettuare la rotazione

        ReturnValue.X = OutputCoordinates(0)                                'importa i risultati nel punto di ritorno
        ReturnValue.Y = OutputCoordinates(1)
        Rotate = ReturnValue

    End Function

    Private Sub ButtonMaxImPlate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMaxImPlate.Click

        'verifica che si stia eseguendo il plate solving
        If MsgBox("Esegui il plate solving con MaxIm DL quindi clicca su OK", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Orientamento della camera") = MsgBoxResult.Ok Then
            Dim MaxImImageScale, MaxImPositionAngle As Double

            Try                                                                                 'importa i risultati di MaxIm DL
                MaxImImageScale = MaxImApp.FirstDocument.ImageScale
                MaxImPositionAngle = MaxImApp.FirstDocument.PositionAngle

                'legge le chiavi FITS per verificare se l'immagine è specchiata
                Dim CDelt1 As Double
                CDelt1 = MaxImApp.FirstDocument.GetFITSKey("CDELT1")
                Dim CDelt2 As Double
                CDelt2 = MaxImApp.FirstDocument.GetFITSKey("CDELT2")

                ' A negative product means one axis is flipped relative to the sky. The angle
                ' arithmetic below expects an unflipped image.
                If CDelt1 * CDelt2 < 0 Then                                                     'verifica se l'immagine è specchiata
                    Call MsgBox("Modificare le impostazioni della camera in MaxIm DL", vbExclamation, "Immagine specchiata!")
                    Exit Sub
                End If
            Catch Err As Exception
                Call MsgBox("Non è stato possibile leggere i dati da MaxIm DL", vbCritical, "Errore!")
                Exit Sub
            End Try

            'calibra l'angolo dell'immagine
            If MaxImImageScale < 0 Then
                MaxImPositionAngle = 360 - MaxImPositionAngle
            Else
                MaxImPositionAngle = 180 - MaxImPositionAngle
            End If
            If MaxImPositionAngle >= 360 Then MaxImPositionAngle -= 360
            If MaxImPositionAngle < 0 Then MaxImPositionAngle += 360
            PlateAngle = MaxImPositionAngle
            ' Load treats only PlateScale > 0 as a stored solve, so the sign must not survive
            ' here.
            PlateScale = Math.Abs(MaxImImageScale)              'elimina il segno meno dovuto ai parametri di orientamento speculare

            'aggiorna i dati dell'angolo di rotazione di MaxIm DL
            LabelPlateAngle.Text = "Angolo di rotazione: " & Format(PlateAngle, "0.00") & "°"
            LabelPlateScale.Text = "Scala: " & Format(PlateScale, "0.00") & " arcsec/px"

        End If

    End Sub

    Private Sub ButtonManualRotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonManualRotation.Click

        If DialogAngle.ShowDialog() = Windows.Forms.DialogResult.OK Then LabelPlateAngle.Text = "Angolo di rotazione: " & Format(PlateAngle, "0.00") & "°"

    End Sub

    Private Sub ButtonDrift_Click(sender As Object, e As EventArgs) Handles ButtonDrift.Click

        If DriftDraw Then                                                                       'interruzione dell'azione di disegno
            DriftDraw = False
            ButtonDrift.Image = ImageListLed.Images("LedYellow")
            ' PerformClick runs the exposure synchronously, so the LED turns black only after the
            ' plain frame is shown.
            ButtonTake.PerformClick()                                                           'effettua il disegno reset dell'immagine
            ButtonDrift.Image = ImageListLed.Images("LedBlack")
        Else
            ButtonDrift.Image = ImageListLed.Images("LedYellow")
            ' One step fits in half the picture height minus 35 px, keeping the green circle
            ' (radius up to 16) inside the image. Example: height 480 and Correction 500 → 500 /
            ' 205 = 2.4, Int gives 2, plus 1 = 3 steps of 166.7 px. A Correction of 0 still gives
            ' 1 step of 0 px.
            CorrectionRepeat = Int(Math.Abs(Correction) / ((PictureBoxCamera.Height / 2) - 35)) + 1     'calcola il numero necessario di correzioni
            SingleCorrection = Correction / CorrectionRepeat
            DriftDraw = True
            ' This takes one frame with the overlay, then starts the continuous loop, which keeps
            ' redrawing it.
            ButtonTake.PerformClick()                                                           'esegue uno scatto e attiva la routine di disegno
            ButtonDrift.Image = ImageListLed.Images("LedGreen")
            ButtonTakeLoop.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' This projects a distance along PlateAngle: at 0° it is all X, at 90° all Y. Bitmap Y grows
    ''' downward.
    ''' </summary>
    Private Function DistanceX(ByVal Distance As Double) As Single

        Dim ThetaRad As Double
        ThetaRad = DegToRad(PlateAngle)
        DistanceX = CSng(Distance * Math.Cos(ThetaRad))

    End Function

    Private Function DistanceY(ByVal Distance As Double) As Single

        Dim ThetaRad As Double
        ThetaRad = DegToRad(PlateAngle)
        DistanceY = CSng(Distance * Math.Sin(ThetaRad))

    End Function

    Function DegToRad(ByVal Degrees As Double) As Double

        Return Degrees * Math.PI / 180

    End Function

    ''' <summary>
    ''' Three circles of radius 15, 15.5 and 16 thicken the outline drawn with the 1 px stock pens.
    ''' </summary>
    Private Sub Circle(ByVal CircleCenter As PointF, ByVal CircleColor As Pen)
        CameraGraph.SmoothingMode = SmoothingMode.AntiAlias
        CameraGraph.DrawEllipse(CircleColor, CircleCenter.X - 15, CircleCenter.Y - 15, 30, 30)       'cerchio più grande
        CameraGraph.DrawEllipse(CircleColor, CircleCenter.X - 15.5F, CircleCenter.Y - 15.5F, 31, 31)
        CameraGraph.DrawEllipse(CircleColor, CircleCenter.X - 16, CircleCenter.Y - 16, 32, 32)
        CameraGraph.SmoothingMode = SmoothingMode.Default
    End Sub

End Class

End Namespace

Namespace ObvaNor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'FormOverrides dispose personalizzato elenco di componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.LabelSideralTime = New System.Windows.Forms.Label()
        Me.LabelScopePierSide = New System.Windows.Forms.Label()
        Me.LabelScopeAz = New System.Windows.Forms.Label()
        Me.LabelScopeAlt = New System.Windows.Forms.Label()
        Me.LabelScopeDec = New System.Windows.Forms.Label()
        Me.ButtonTelescopeGo = New System.Windows.Forms.Button()
        Me.GroupBoxPlateSolving = New System.Windows.Forms.GroupBox()
        Me.ButtonManualRotation = New System.Windows.Forms.Button()
        Me.LabelPlateScale = New System.Windows.Forms.Label()
        Me.ButtonMaxImPlate = New System.Windows.Forms.Button()
        Me.LabelPlateAngle = New System.Windows.Forms.Label()
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.TimerLoop = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxAnalysis = New System.Windows.Forms.GroupBox()
        Me.LabelCorrection = New System.Windows.Forms.Label()
        Me.ButtonDrift = New System.Windows.Forms.Button()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.LabelTime = New System.Windows.Forms.Label()
        Me.LabelDriftRate = New System.Windows.Forms.Label()
        Me.LabelDirection = New System.Windows.Forms.Label()
        Me.LabelDrift = New System.Windows.Forms.Label()
        Me.LabelScopeRa = New System.Windows.Forms.Label()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.PictureBoxCamera = New System.Windows.Forms.PictureBox()
        Me.TimerStar = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxCamera = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.NumericCrop = New System.Windows.Forms.NumericUpDown()
        Me.LabelCameraStatus = New System.Windows.Forms.Label()
        Me.LabelPeltier = New System.Windows.Forms.Label()
        Me.LabelTemperature = New System.Windows.Forms.Label()
        Me.ButtonTakeLoop = New System.Windows.Forms.Button()
        Me.NumericSetPoint = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxFilter = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumericBinning = New System.Windows.Forms.NumericUpDown()
        Me.NumericExpTime = New System.Windows.Forms.NumericUpDown()
        Me.ButtonTake = New System.Windows.Forms.Button()
        Me.CheckBoxCooler = New System.Windows.Forms.CheckBox()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.ImageListLed = New System.Windows.Forms.ImageList(Me.components)
        Me.RadioButtonS = New System.Windows.Forms.RadioButton()
        Me.RadioButtonE = New System.Windows.Forms.RadioButton()
        Me.RadioButtonW = New System.Windows.Forms.RadioButton()
        Me.ButtonTelescopeSelect = New System.Windows.Forms.Button()
        Me.GroupBoxTelescope = New System.Windows.Forms.GroupBox()
        Me.LabelPointingError = New System.Windows.Forms.Label()
        Me.GroupBoxDevices = New System.Windows.Forms.GroupBox()
        Me.GroupBoxPlateSolving.SuspendLayout()
        Me.GroupBoxAnalysis.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        CType(Me.PictureBoxCamera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxCamera.SuspendLayout()
        CType(Me.NumericCrop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericSetPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericBinning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericExpTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxTelescope.SuspendLayout()
        Me.GroupBoxDevices.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSideralTime
        '
        Me.LabelSideralTime.AutoSize = True
        Me.LabelSideralTime.Location = New System.Drawing.Point(49, 68)
        Me.LabelSideralTime.Name = "LabelSideralTime"
        Me.LabelSideralTime.Size = New System.Drawing.Size(90, 13)
        Me.LabelSideralTime.TabIndex = 21
        Me.LabelSideralTime.Text = "Ora siderale: N/D"
        '
        'LabelScopePierSide
        '
        Me.LabelScopePierSide.AutoSize = True
        Me.LabelScopePierSide.Location = New System.Drawing.Point(59, 81)
        Me.LabelScopePierSide.Name = "LabelScopePierSide"
        Me.LabelScopePierSide.Size = New System.Drawing.Size(80, 13)
        Me.LabelScopePierSide.TabIndex = 20
        Me.LabelScopePierSide.Text = "Meridiano: N/D"
        '
        'LabelScopeAz
        '
        Me.LabelScopeAz.AutoSize = True
        Me.LabelScopeAz.Location = New System.Drawing.Point(74, 42)
        Me.LabelScopeAz.Name = "LabelScopeAz"
        Me.LabelScopeAz.Size = New System.Drawing.Size(65, 13)
        Me.LabelScopeAz.TabIndex = 19
        Me.LabelScopeAz.Text = "Azimut: N/D"
        '
        'LabelScopeAlt
        '
        Me.LabelScopeAlt.AutoSize = True
        Me.LabelScopeAlt.Location = New System.Drawing.Point(71, 55)
        Me.LabelScopeAlt.Name = "LabelScopeAlt"
        Me.LabelScopeAlt.Size = New System.Drawing.Size(68, 13)
        Me.LabelScopeAlt.TabIndex = 18
        Me.LabelScopeAlt.Text = "Altezza: N/D"
        '
        'LabelScopeDec
        '
        Me.LabelScopeDec.AutoSize = True
        Me.LabelScopeDec.Location = New System.Drawing.Point(44, 29)
        Me.LabelScopeDec.Name = "LabelScopeDec"
        Me.LabelScopeDec.Size = New System.Drawing.Size(95, 13)
        Me.LabelScopeDec.TabIndex = 17
        Me.LabelScopeDec.Text = "Declinazione: N/D"
        '
        'ButtonTelescopeGo
        '
        Me.ButtonTelescopeGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonTelescopeGo.Image = CType(resources.GetObject("ButtonTelescopeGo.Image"), System.Drawing.Image)
        Me.ButtonTelescopeGo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonTelescopeGo.Location = New System.Drawing.Point(125, 115)
        Me.ButtonTelescopeGo.Name = "ButtonTelescopeGo"
        Me.ButtonTelescopeGo.Size = New System.Drawing.Size(109, 26)
        Me.ButtonTelescopeGo.TabIndex = 15
        Me.ButtonTelescopeGo.Text = "Punta"
        Me.ButtonTelescopeGo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonTelescopeGo.UseVisualStyleBackColor = True
        '
        'GroupBoxPlateSolving
        '
        Me.GroupBoxPlateSolving.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxPlateSolving.Controls.Add(Me.ButtonManualRotation)
        Me.GroupBoxPlateSolving.Controls.Add(Me.LabelPlateScale)
        Me.GroupBoxPlateSolving.Controls.Add(Me.ButtonMaxImPlate)
        Me.GroupBoxPlateSolving.Controls.Add(Me.LabelPlateAngle)
        Me.GroupBoxPlateSolving.Enabled = False
        Me.GroupBoxPlateSolving.Location = New System.Drawing.Point(432, 340)
        Me.GroupBoxPlateSolving.Name = "GroupBoxPlateSolving"
        Me.GroupBoxPlateSolving.Size = New System.Drawing.Size(240, 80)
        Me.GroupBoxPlateSolving.TabIndex = 29
        Me.GroupBoxPlateSolving.TabStop = False
        Me.GroupBoxPlateSolving.Text = "Plate Solving"
        '
        'ButtonManualRotation
        '
        Me.ButtonManualRotation.Location = New System.Drawing.Point(6, 48)
        Me.ButtonManualRotation.Name = "ButtonManualRotation"
        Me.ButtonManualRotation.Size = New System.Drawing.Size(110, 26)
        Me.ButtonManualRotation.TabIndex = 15
        Me.ButtonManualRotation.Text = "Manuale"
        Me.ButtonManualRotation.UseVisualStyleBackColor = True
        '
        'LabelPlateScale
        '
        Me.LabelPlateScale.AutoSize = True
        Me.LabelPlateScale.Location = New System.Drawing.Point(71, 29)
        Me.LabelPlateScale.Name = "LabelPlateScale"
        Me.LabelPlateScale.Size = New System.Drawing.Size(61, 13)
        Me.LabelPlateScale.TabIndex = 14
        Me.LabelPlateScale.Text = "Scala: N/D"
        '
        'ButtonMaxImPlate
        '
        Me.ButtonMaxImPlate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonMaxImPlate.Location = New System.Drawing.Point(125, 48)
        Me.ButtonMaxImPlate.Name = "ButtonMaxImPlate"
        Me.ButtonMaxImPlate.Size = New System.Drawing.Size(109, 26)
        Me.ButtonMaxImPlate.TabIndex = 13
        Me.ButtonMaxImPlate.Text = "MaxIm DL"
        Me.ButtonMaxImPlate.UseVisualStyleBackColor = True
        '
        'LabelPlateAngle
        '
        Me.LabelPlateAngle.AutoSize = True
        Me.LabelPlateAngle.Location = New System.Drawing.Point(8, 16)
        Me.LabelPlateAngle.Name = "LabelPlateAngle"
        Me.LabelPlateAngle.Size = New System.Drawing.Size(124, 13)
        Me.LabelPlateAngle.TabIndex = 0
        Me.LabelPlateAngle.Text = "Angolo di rotazione: N/D"
        '
        'TimerStatus
        '
        Me.TimerStatus.Interval = 500
        '
        'GroupBoxAnalysis
        '
        Me.GroupBoxAnalysis.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxAnalysis.Controls.Add(Me.LabelCorrection)
        Me.GroupBoxAnalysis.Controls.Add(Me.ButtonDrift)
        Me.GroupBoxAnalysis.Controls.Add(Me.ButtonReset)
        Me.GroupBoxAnalysis.Controls.Add(Me.LabelTime)
        Me.GroupBoxAnalysis.Controls.Add(Me.LabelDriftRate)
        Me.GroupBoxAnalysis.Controls.Add(Me.LabelDirection)
        Me.GroupBoxAnalysis.Controls.Add(Me.LabelDrift)
        Me.GroupBoxAnalysis.Enabled = False
        Me.GroupBoxAnalysis.Location = New System.Drawing.Point(432, 426)
        Me.GroupBoxAnalysis.Name = "GroupBoxAnalysis"
        Me.GroupBoxAnalysis.Size = New System.Drawing.Size(240, 119)
        Me.GroupBoxAnalysis.TabIndex = 32
        Me.GroupBoxAnalysis.TabStop = False
        Me.GroupBoxAnalysis.Text = "Analisi"
        '
        'LabelCorrection
        '
        Me.LabelCorrection.AutoSize = True
        Me.LabelCorrection.Location = New System.Drawing.Point(22, 54)
        Me.LabelCorrection.Name = "LabelCorrection"
        Me.LabelCorrection.Size = New System.Drawing.Size(84, 13)
        Me.LabelCorrection.TabIndex = 8
        Me.LabelCorrection.Text = "Correzione: N/D"
        '
        'ButtonDrift
        '
        Me.ButtonDrift.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonDrift.Enabled = False
        Me.ButtonDrift.Image = CType(resources.GetObject("ButtonDrift.Image"), System.Drawing.Image)
        Me.ButtonDrift.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrift.Location = New System.Drawing.Point(124, 87)
        Me.ButtonDrift.Name = "ButtonDrift"
        Me.ButtonDrift.Size = New System.Drawing.Size(110, 26)
        Me.ButtonDrift.TabIndex = 7
        Me.ButtonDrift.Text = "Spostamento"
        Me.ButtonDrift.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonDrift.UseVisualStyleBackColor = True
        '
        'ButtonReset
        '
        Me.ButtonReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonReset.Enabled = False
        Me.ButtonReset.Location = New System.Drawing.Point(6, 87)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(110, 26)
        Me.ButtonReset.TabIndex = 6
        Me.ButtonReset.Text = "Azzera"
        Me.ButtonReset.UseVisualStyleBackColor = True
        '
        'LabelTime
        '
        Me.LabelTime.AutoSize = True
        Me.LabelTime.Location = New System.Drawing.Point(39, 15)
        Me.LabelTime.Name = "LabelTime"
        Me.LabelTime.Size = New System.Drawing.Size(67, 13)
        Me.LabelTime.TabIndex = 5
        Me.LabelTime.Text = "Tempo: N/D"
        '
        'LabelDriftRate
        '
        Me.LabelDriftRate.AutoSize = True
        Me.LabelDriftRate.Location = New System.Drawing.Point(34, 41)
        Me.LabelDriftRate.Name = "LabelDriftRate"
        Me.LabelDriftRate.Size = New System.Drawing.Size(72, 13)
        Me.LabelDriftRate.TabIndex = 4
        Me.LabelDriftRate.Text = "Velocità: N/D"
        '
        'LabelDirection
        '
        Me.LabelDirection.AutoSize = True
        Me.LabelDirection.Location = New System.Drawing.Point(28, 67)
        Me.LabelDirection.Name = "LabelDirection"
        Me.LabelDirection.Size = New System.Drawing.Size(78, 13)
        Me.LabelDirection.TabIndex = 3
        Me.LabelDirection.Text = "Direzione: N/D"
        '
        'LabelDrift
        '
        Me.LabelDrift.AutoSize = True
        Me.LabelDrift.Location = New System.Drawing.Point(41, 28)
        Me.LabelDrift.Name = "LabelDrift"
        Me.LabelDrift.Size = New System.Drawing.Size(65, 13)
        Me.LabelDrift.TabIndex = 2
        Me.LabelDrift.Text = "Deriva: N/D"
        '
        'LabelScopeRa
        '
        Me.LabelScopeRa.AutoSize = True
        Me.LabelScopeRa.Location = New System.Drawing.Point(26, 16)
        Me.LabelScopeRa.Name = "LabelScopeRa"
        Me.LabelScopeRa.Size = New System.Drawing.Size(113, 13)
        Me.LabelScopeRa.TabIndex = 16
        Me.LabelScopeRa.Text = "Ascensione retta: N/D"
        '
        'PanelMain
        '
        Me.PanelMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelMain.Controls.Add(Me.PictureBoxCamera)
        Me.PanelMain.Location = New System.Drawing.Point(3, 4)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(424, 597)
        Me.PanelMain.TabIndex = 26
        '
        'PictureBoxCamera
        '
        Me.PictureBoxCamera.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureBoxCamera.Enabled = False
        Me.PictureBoxCamera.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxCamera.Name = "PictureBoxCamera"
        Me.PictureBoxCamera.Size = New System.Drawing.Size(128, 128)
        Me.PictureBoxCamera.TabIndex = 0
        Me.PictureBoxCamera.TabStop = False
        '
        'GroupBoxCamera
        '
        Me.GroupBoxCamera.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxCamera.Controls.Add(Me.Label4)
        Me.GroupBoxCamera.Controls.Add(Me.ButtonCancel)
        Me.GroupBoxCamera.Controls.Add(Me.NumericCrop)
        Me.GroupBoxCamera.Controls.Add(Me.LabelCameraStatus)
        Me.GroupBoxCamera.Controls.Add(Me.LabelPeltier)
        Me.GroupBoxCamera.Controls.Add(Me.LabelTemperature)
        Me.GroupBoxCamera.Controls.Add(Me.ButtonTakeLoop)
        Me.GroupBoxCamera.Controls.Add(Me.NumericSetPoint)
        Me.GroupBoxCamera.Controls.Add(Me.Label3)
        Me.GroupBoxCamera.Controls.Add(Me.ComboBoxFilter)
        Me.GroupBoxCamera.Controls.Add(Me.Label2)
        Me.GroupBoxCamera.Controls.Add(Me.Label1)
        Me.GroupBoxCamera.Controls.Add(Me.NumericBinning)
        Me.GroupBoxCamera.Controls.Add(Me.NumericExpTime)
        Me.GroupBoxCamera.Controls.Add(Me.ButtonTake)
        Me.GroupBoxCamera.Controls.Add(Me.CheckBoxCooler)
        Me.GroupBoxCamera.Enabled = False
        Me.GroupBoxCamera.Location = New System.Drawing.Point(432, 159)
        Me.GroupBoxCamera.Name = "GroupBoxCamera"
        Me.GroupBoxCamera.Size = New System.Drawing.Size(240, 175)
        Me.GroupBoxCamera.TabIndex = 27
        Me.GroupBoxCamera.TabStop = False
        Me.GroupBoxCamera.Text = "Camera"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Crop:"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Enabled = False
        Me.ButtonCancel.Location = New System.Drawing.Point(6, 143)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(110, 26)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.Text = "Stop"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'NumericCrop
        '
        Me.NumericCrop.Enabled = False
        Me.NumericCrop.Location = New System.Drawing.Point(53, 117)
        Me.NumericCrop.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericCrop.Minimum = New Decimal(New Integer() {480, 0, 0, 0})
        Me.NumericCrop.Name = "NumericCrop"
        Me.NumericCrop.Size = New System.Drawing.Size(64, 20)
        Me.NumericCrop.TabIndex = 22
        Me.NumericCrop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericCrop.Value = New Decimal(New Integer() {480, 0, 0, 0})
        '
        'LabelCameraStatus
        '
        Me.LabelCameraStatus.AutoSize = True
        Me.LabelCameraStatus.Location = New System.Drawing.Point(42, 16)
        Me.LabelCameraStatus.Name = "LabelCameraStatus"
        Me.LabelCameraStatus.Size = New System.Drawing.Size(64, 13)
        Me.LabelCameraStatus.TabIndex = 20
        Me.LabelCameraStatus.Text = "Status: N/D"
        '
        'LabelPeltier
        '
        Me.LabelPeltier.AutoSize = True
        Me.LabelPeltier.Location = New System.Drawing.Point(6, 42)
        Me.LabelPeltier.Name = "LabelPeltier"
        Me.LabelPeltier.Size = New System.Drawing.Size(100, 13)
        Me.LabelPeltier.TabIndex = 19
        Me.LabelPeltier.Text = "Cella di Peltier: N/D"
        '
        'LabelTemperature
        '
        Me.LabelTemperature.AutoSize = True
        Me.LabelTemperature.Location = New System.Drawing.Point(12, 29)
        Me.LabelTemperature.Name = "LabelTemperature"
        Me.LabelTemperature.Size = New System.Drawing.Size(94, 13)
        Me.LabelTemperature.TabIndex = 18
        Me.LabelTemperature.Text = "Temperatura: N/D"
        '
        'ButtonTakeLoop
        '
        Me.ButtonTakeLoop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonTakeLoop.Enabled = False
        Me.ButtonTakeLoop.Location = New System.Drawing.Point(183, 143)
        Me.ButtonTakeLoop.Name = "ButtonTakeLoop"
        Me.ButtonTakeLoop.Size = New System.Drawing.Size(51, 26)
        Me.ButtonTakeLoop.TabIndex = 17
        Me.ButtonTakeLoop.Text = "Ciclo"
        Me.ButtonTakeLoop.UseVisualStyleBackColor = True
        '
        'NumericSetPoint
        '
        Me.NumericSetPoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericSetPoint.DecimalPlaces = 1
        Me.NumericSetPoint.Enabled = False
        Me.NumericSetPoint.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericSetPoint.Location = New System.Drawing.Point(171, 117)
        Me.NumericSetPoint.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NumericSetPoint.Minimum = New Decimal(New Integer() {40, 0, 0, -2147483648})
        Me.NumericSetPoint.Name = "NumericSetPoint"
        Me.NumericSetPoint.Size = New System.Drawing.Size(63, 20)
        Me.NumericSetPoint.TabIndex = 14
        Me.NumericSetPoint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericSetPoint.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Filtro:"
        '
        'ComboBoxFilter
        '
        Me.ComboBoxFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFilter.Enabled = False
        Me.ComboBoxFilter.FormattingEnabled = True
        Me.ComboBoxFilter.Location = New System.Drawing.Point(53, 89)
        Me.ComboBoxFilter.Name = "ComboBoxFilter"
        Me.ComboBoxFilter.Size = New System.Drawing.Size(181, 21)
        Me.ComboBoxFilter.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(126, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Binning:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Posa:"
        '
        'NumericBinning
        '
        Me.NumericBinning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericBinning.Enabled = False
        Me.NumericBinning.Location = New System.Drawing.Point(171, 62)
        Me.NumericBinning.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericBinning.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericBinning.Name = "NumericBinning"
        Me.NumericBinning.Size = New System.Drawing.Size(63, 20)
        Me.NumericBinning.TabIndex = 8
        Me.NumericBinning.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericBinning.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericExpTime
        '
        Me.NumericExpTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericExpTime.DecimalPlaces = 1
        Me.NumericExpTime.Enabled = False
        Me.NumericExpTime.Location = New System.Drawing.Point(53, 62)
        Me.NumericExpTime.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumericExpTime.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericExpTime.Name = "NumericExpTime"
        Me.NumericExpTime.Size = New System.Drawing.Size(63, 20)
        Me.NumericExpTime.TabIndex = 7
        Me.NumericExpTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericExpTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ButtonTake
        '
        Me.ButtonTake.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonTake.Enabled = False
        Me.ButtonTake.Location = New System.Drawing.Point(124, 143)
        Me.ButtonTake.Name = "ButtonTake"
        Me.ButtonTake.Size = New System.Drawing.Size(51, 26)
        Me.ButtonTake.TabIndex = 11
        Me.ButtonTake.Text = "Scatto"
        Me.ButtonTake.UseVisualStyleBackColor = True
        '
        'CheckBoxCooler
        '
        Me.CheckBoxCooler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxCooler.AutoSize = True
        Me.CheckBoxCooler.Enabled = False
        Me.CheckBoxCooler.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBoxCooler.Location = New System.Drawing.Point(125, 118)
        Me.CheckBoxCooler.Name = "CheckBoxCooler"
        Me.CheckBoxCooler.Size = New System.Drawing.Size(53, 18)
        Me.CheckBoxCooler.TabIndex = 16
        Me.CheckBoxCooler.Text = "Cool"
        Me.CheckBoxCooler.UseVisualStyleBackColor = True
        '
        'ButtonConnect
        '
        Me.ButtonConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonConnect.Image = CType(resources.GetObject("ButtonConnect.Image"), System.Drawing.Image)
        Me.ButtonConnect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonConnect.Location = New System.Drawing.Point(124, 16)
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.Size = New System.Drawing.Size(110, 26)
        Me.ButtonConnect.TabIndex = 6
        Me.ButtonConnect.Text = "Connessione"
        Me.ButtonConnect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'ImageListLed
        '
        Me.ImageListLed.ImageStream = CType(resources.GetObject("ImageListLed.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListLed.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListLed.Images.SetKeyName(0, "LedBlack")
        Me.ImageListLed.Images.SetKeyName(1, "LedBlue")
        Me.ImageListLed.Images.SetKeyName(2, "LedGreen")
        Me.ImageListLed.Images.SetKeyName(3, "LedRed")
        Me.ImageListLed.Images.SetKeyName(4, "LedYellow")
        '
        'RadioButtonS
        '
        Me.RadioButtonS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonS.AutoSize = True
        Me.RadioButtonS.Checked = True
        Me.RadioButtonS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButtonS.Location = New System.Drawing.Point(9, 93)
        Me.RadioButtonS.Name = "RadioButtonS"
        Me.RadioButtonS.Size = New System.Drawing.Size(50, 18)
        Me.RadioButtonS.TabIndex = 12
        Me.RadioButtonS.TabStop = True
        Me.RadioButtonS.Text = "Sud"
        Me.RadioButtonS.UseVisualStyleBackColor = True
        '
        'RadioButtonE
        '
        Me.RadioButtonE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonE.AutoSize = True
        Me.RadioButtonE.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButtonE.Location = New System.Drawing.Point(9, 124)
        Me.RadioButtonE.Name = "RadioButtonE"
        Me.RadioButtonE.Size = New System.Drawing.Size(46, 18)
        Me.RadioButtonE.TabIndex = 11
        Me.RadioButtonE.Text = "Est"
        Me.RadioButtonE.UseVisualStyleBackColor = True
        '
        'RadioButtonW
        '
        Me.RadioButtonW.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonW.AutoSize = True
        Me.RadioButtonW.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButtonW.Location = New System.Drawing.Point(9, 109)
        Me.RadioButtonW.Name = "RadioButtonW"
        Me.RadioButtonW.Size = New System.Drawing.Size(59, 18)
        Me.RadioButtonW.TabIndex = 10
        Me.RadioButtonW.Text = "Ovest"
        Me.RadioButtonW.UseVisualStyleBackColor = True
        '
        'ButtonTelescopeSelect
        '
        Me.ButtonTelescopeSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonTelescopeSelect.Location = New System.Drawing.Point(6, 16)
        Me.ButtonTelescopeSelect.Name = "ButtonTelescopeSelect"
        Me.ButtonTelescopeSelect.Size = New System.Drawing.Size(110, 26)
        Me.ButtonTelescopeSelect.TabIndex = 8
        Me.ButtonTelescopeSelect.Text = "Selezione"
        Me.ButtonTelescopeSelect.UseVisualStyleBackColor = True
        '
        'GroupBoxTelescope
        '
        Me.GroupBoxTelescope.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTelescope.Controls.Add(Me.LabelPointingError)
        Me.GroupBoxTelescope.Controls.Add(Me.LabelSideralTime)
        Me.GroupBoxTelescope.Controls.Add(Me.LabelScopePierSide)
        Me.GroupBoxTelescope.Controls.Add(Me.LabelScopeAz)
        Me.GroupBoxTelescope.Controls.Add(Me.LabelScopeAlt)
        Me.GroupBoxTelescope.Controls.Add(Me.LabelScopeDec)
        Me.GroupBoxTelescope.Controls.Add(Me.LabelScopeRa)
        Me.GroupBoxTelescope.Controls.Add(Me.RadioButtonS)
        Me.GroupBoxTelescope.Controls.Add(Me.RadioButtonE)
        Me.GroupBoxTelescope.Controls.Add(Me.RadioButtonW)
        Me.GroupBoxTelescope.Controls.Add(Me.ButtonTelescopeGo)
        Me.GroupBoxTelescope.Enabled = False
        Me.GroupBoxTelescope.Location = New System.Drawing.Point(432, 6)
        Me.GroupBoxTelescope.Name = "GroupBoxTelescope"
        Me.GroupBoxTelescope.Size = New System.Drawing.Size(240, 147)
        Me.GroupBoxTelescope.TabIndex = 28
        Me.GroupBoxTelescope.TabStop = False
        Me.GroupBoxTelescope.Text = "Telescopio"
        '
        'LabelPointingError
        '
        Me.LabelPointingError.AutoSize = True
        Me.LabelPointingError.Location = New System.Drawing.Point(77, 94)
        Me.LabelPointingError.Name = "LabelPointingError"
        Me.LabelPointingError.Size = New System.Drawing.Size(62, 13)
        Me.LabelPointingError.TabIndex = 22
        Me.LabelPointingError.Text = "Errore: N/D"
        '
        'GroupBoxDevices
        '
        Me.GroupBoxDevices.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxDevices.Controls.Add(Me.ButtonTelescopeSelect)
        Me.GroupBoxDevices.Controls.Add(Me.ButtonConnect)
        Me.GroupBoxDevices.Location = New System.Drawing.Point(432, 551)
        Me.GroupBoxDevices.Name = "GroupBoxDevices"
        Me.GroupBoxDevices.Size = New System.Drawing.Size(240, 49)
        Me.GroupBoxDevices.TabIndex = 33
        Me.GroupBoxDevices.TabStop = False
        Me.GroupBoxDevices.Text = "Periferiche"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(674, 603)
        Me.Controls.Add(Me.GroupBoxDevices)
        Me.Controls.Add(Me.GroupBoxPlateSolving)
        Me.Controls.Add(Me.GroupBoxAnalysis)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.GroupBoxCamera)
        Me.Controls.Add(Me.GroupBoxTelescope)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ObvaNor"
        Me.GroupBoxPlateSolving.ResumeLayout(False)
        Me.GroupBoxPlateSolving.PerformLayout()
        Me.GroupBoxAnalysis.ResumeLayout(False)
        Me.GroupBoxAnalysis.PerformLayout()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.PictureBoxCamera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxCamera.ResumeLayout(False)
        Me.GroupBoxCamera.PerformLayout()
        CType(Me.NumericCrop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericSetPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericBinning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericExpTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxTelescope.ResumeLayout(False)
        Me.GroupBoxTelescope.PerformLayout()
        Me.GroupBoxDevices.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelSideralTime As System.Windows.Forms.Label
    Friend WithEvents LabelScopePierSide As System.Windows.Forms.Label
    Friend WithEvents LabelScopeAz As System.Windows.Forms.Label
    Friend WithEvents LabelScopeAlt As System.Windows.Forms.Label
    Friend WithEvents LabelScopeDec As System.Windows.Forms.Label
    Friend WithEvents ButtonTelescopeGo As System.Windows.Forms.Button
    Friend WithEvents GroupBoxPlateSolving As System.Windows.Forms.GroupBox
    Friend WithEvents TimerStatus As System.Windows.Forms.Timer
    Friend WithEvents TimerLoop As System.Windows.Forms.Timer
    Friend WithEvents GroupBoxAnalysis As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonDrift As System.Windows.Forms.Button
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents LabelTime As System.Windows.Forms.Label
    Friend WithEvents LabelDriftRate As System.Windows.Forms.Label
    Friend WithEvents LabelDirection As System.Windows.Forms.Label
    Friend WithEvents LabelDrift As System.Windows.Forms.Label
    Friend WithEvents LabelPlateAngle As System.Windows.Forms.Label
    Friend WithEvents LabelScopeRa As System.Windows.Forms.Label
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxCamera As System.Windows.Forms.PictureBox
    Friend WithEvents TimerStar As System.Windows.Forms.Timer
    Friend WithEvents GroupBoxCamera As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonTakeLoop As System.Windows.Forms.Button
    Friend WithEvents CheckBoxCooler As System.Windows.Forms.CheckBox
    Friend WithEvents NumericSetPoint As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericBinning As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericExpTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonConnect As System.Windows.Forms.Button
    Friend WithEvents ButtonTake As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ImageListLed As System.Windows.Forms.ImageList
    Friend WithEvents RadioButtonS As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonE As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonW As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonTelescopeSelect As System.Windows.Forms.Button
    Friend WithEvents GroupBoxTelescope As System.Windows.Forms.GroupBox
    Friend WithEvents LabelCameraStatus As System.Windows.Forms.Label
    Friend WithEvents LabelPeltier As System.Windows.Forms.Label
    Friend WithEvents LabelTemperature As System.Windows.Forms.Label
    Friend WithEvents ButtonMaxImPlate As System.Windows.Forms.Button
    Friend WithEvents LabelPlateScale As System.Windows.Forms.Label
    Friend WithEvents NumericCrop As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelCorrection As System.Windows.Forms.Label
    Friend WithEvents LabelPointingError As System.Windows.Forms.Label
    Friend WithEvents ButtonManualRotation As System.Windows.Forms.Button
    Friend WithEvents GroupBoxDevices As System.Windows.Forms.GroupBox

End Class
End Namespace

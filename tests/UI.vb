''' <summary>
''' Drives FormMain as a user would: pumps its messages, answers its dialogs and takes the steps
''' that come while one of its handlers loops.
''' </summary>
Public Module UI
    Public Const Simulator As String = "ASCOM.Simulator.Telescope"
    Private ReadOnly Pending As New Queue(Of Tuple(Of Func(Of Boolean), Action))
    Private Ticker As Timer
    ''' <summary>The title and the text of the last dialog answered.</summary>
    Public Said As String

    ''' <summary>
    ''' A new main window with no saved settings but the telescope ID, the sky set back to its
    ''' defaults.
    ''' </summary>
    Public Function Open(Optional TelescopeID As String = Simulator) As ObvaNor.FormMain
        Try
            DeleteSetting("ObvaNor")
        Catch ex As ArgumentException
        End Try
        SaveSetting("ObvaNor", "ASCOM", "Telescope ID", TelescopeID)
        For Each Name As String In {"MAXIM_SIM_DRIFT_RATE", "MAXIM_SIM_POSITION_ANGLE", "MAXIM_SIM_IMAGE_SCALE", "MAXIM_SIM_MIRRORED"}
            Environment.SetEnvironmentVariable(Name, Nothing)
        Next
        Pending.Clear()
        Said = Nothing
        Return Show()
    End Function

    Public Function Show() As ObvaNor.FormMain
        Dim F As New ObvaNor.FormMain()
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>
    ''' Connected to the simulated camera and mount, with the shortest exposure.
    ''' </summary>
    Public Function Connected() As ObvaNor.FormMain
        Dim F As ObvaNor.FormMain = Open()
        F.ButtonConnect.PerformClick()
        F.NumericExpTime.Value = 0.1D
        Return F
    End Function

    Public Sub WaitUntil(Condition As Func(Of Boolean), Optional Seconds As Double = 30)
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Do Until Condition()
            If Watch.Elapsed.TotalSeconds > Seconds Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Takes Action once Condition holds and every step asked before it is taken, from a timer, so
    ''' that it runs while a handler of the program loops.
    ''' </summary>
    Public Sub [When](Condition As Func(Of Boolean), Action As Action)
        Pending.Enqueue(Tuple.Create(Condition, Action))
        If Ticker Is Nothing Then
            Ticker = New Timer With {.Interval = 50}
            AddHandler Ticker.Tick, Sub()
                                        If Pending.Count > 0 AndAlso Pending.Peek().Item1.Invoke() Then Pending.Dequeue().Item2.Invoke()
                                    End Sub
        End If
        Ticker.Start()
    End Sub

    Public Function Done() As Boolean
        Return Pending.Count = 0
    End Function

    ''' <summary>
    ''' Answers the next dialog with the button of that text, after Fill has written in it.
    ''' </summary>
    Public Sub Answer(Button As String, Optional Fill As Action(Of Form) = Nothing)
        [When](Function() Dialog() IsNot Nothing,
               Sub()
                   Dim D As Form = Dialog()
                   Dim Text As Reflection.FieldInfo = D.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   Said = D.Text & ": " & If(Text Is Nothing, "", Text.GetValue(D))
                   If Fill IsNot Nothing Then Fill(D)
                   D.Controls.OfType(Of Button)().First(Function(B) B.Text = Button).PerformClick()
               End Sub)
    End Sub

    Private Function Dialog() As Form
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(F) F.Modal AndAlso F.Visible)
    End Function

    ''' <summary>
    ''' The colour in the middle of a LED.
    ''' </summary>
    Public Function Led(Button As Button) As Color
        Return CType(Button.Image, Bitmap).GetPixel(8, 8)
    End Function

    ''' <summary>
    ''' The brightest pixel of the frame shown: the star near the centre.
    ''' </summary>
    Public Function Star(F As ObvaNor.FormMain) As Point
        Dim Frame As Bitmap = CType(F.PictureBoxCamera.Image, Bitmap)
        Dim Best As Point
        For X As Integer = 127 To Frame.Width - 128
            For Y As Integer = 127 To Frame.Height - 128
                If Frame.GetPixel(X, Y).G > Frame.GetPixel(Best.X, Best.Y).G Then Best = New Point(X, Y)
            Next
        Next
        Return Best
    End Function

    Public Sub Click(F As ObvaNor.FormMain, At As Point)
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.PictureBoxCamera, {New MouseEventArgs(MouseButtons.Left, 1, At.X, At.Y, 0)})
    End Sub

    ''' <summary>
    ''' The number in a label such as "Velocità: 0.2000 px/sec".
    ''' </summary>
    Public Function Number(Label As Label) As Double
        Return Val(Label.Text.Substring(Label.Text.IndexOf(":") + 1))
    End Function

End Module

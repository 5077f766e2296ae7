Namespace ObvaNor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogAngle
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Me.LabelAngle = New System.Windows.Forms.Label()
        Me.NumericAngle = New System.Windows.Forms.NumericUpDown()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.NumericAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelAngle
        '
        Me.LabelAngle.AutoSize = True
        Me.LabelAngle.Location = New System.Drawing.Point(12, 15)
        Me.LabelAngle.Name = "LabelAngle"
        Me.LabelAngle.Size = New System.Drawing.Size(131, 13)
        Me.LabelAngle.TabIndex = 0
        Me.LabelAngle.Text = "Angolo di rotazione (gradi):"
        '
        'NumericAngle
        '
        Me.NumericAngle.DecimalPlaces = 2
        Me.NumericAngle.Location = New System.Drawing.Point(155, 12)
        Me.NumericAngle.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.NumericAngle.Name = "NumericAngle"
        Me.NumericAngle.Size = New System.Drawing.Size(75, 20)
        Me.NumericAngle.TabIndex = 1
        Me.NumericAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(74, 45)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 26)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(155, 45)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 26)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Annulla"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'DialogAngle
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(242, 83)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.NumericAngle)
        Me.Controls.Add(Me.LabelAngle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogAngle"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rotazione manuale"
        CType(Me.NumericAngle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelAngle As System.Windows.Forms.Label
    Friend WithEvents NumericAngle As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
End Namespace

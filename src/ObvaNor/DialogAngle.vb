Namespace ObvaNor
Public Class DialogAngle

    Private Sub DialogAngle_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Visible Then NumericAngle.Value = FormMain.PlateAngle                 'mostra l'angolo di rotazione attuale

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        FormMain.PlateAngle = NumericAngle.Value                                'imposta il nuovo angolo di rotazione

    End Sub

End Class
End Namespace

Public Class Probe
    <Fact>
    Public Sub Show()
        SaveSetting("ObvaNor", "ASCOM", "Telescope ID", "ASCOM.Simulator.Telescope")
        Dim F As New ObvaNor.FormMain()
        F.Show()
        Application.DoEvents()
        F.ButtonConnect.PerformClick()
        F.ButtonTake.PerformClick()
        Dim P = F.PictureBoxCamera
        Console.WriteLine(P.Image Is Nothing)
        Console.WriteLine(P.Size.ToString & P.Visible & P.Parent.Name & P.Enabled & P.Bounds.ToString)
        P.Image.Save("/tmp/pb.png")
        Dim B As New Bitmap(800, 700)
        F.DrawToBitmap(B, New Rectangle(0, 0, 800, 700))
        B.Save("/tmp/form.png")
        F.Close()
    End Sub
End Class

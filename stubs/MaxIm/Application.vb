' Stand-in for MaxIm DL's Application object (automation server): the documents open in the host,
' here the last frame of the simulated camera.
Namespace MaxIm
Public Class Application

    Friend Shared OpenDocument As Document          'the camera's last frame, Nothing once closed

    Public Property TelescopeConnected As Boolean

    Public ReadOnly Property FirstDocument As Document
        Get
            Return OpenDocument
        End Get
    End Property

    Public Sub CloseAll()
        OpenDocument = Nothing
    End Sub

End Class
End Namespace

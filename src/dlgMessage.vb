''' <summary>
''' Shows a message of the tracking service. OK and Cancel let the caller go on; Do Not Send (Abort) blocks the send.
''' </summary>
Public Class dlgMessage

End Class

''' <summary>
''' Shows an exception that handleError caught: its message in labError and the details (uGetDetail) in txtDetail.
''' </summary>
Public Class DialogError

End Class

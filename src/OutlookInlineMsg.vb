''' <summary>
''' Keeps the Track and CRM toggles of one inline response, found by the EntryID of its message.
''' </summary>
Public Class OutlookInlineMsg

    Public Property ToggleButton As Boolean = gTrackON
    Public Property ToggleButton2 As Boolean = gCrmON

    Public Sub New(ByVal EntryID As String)
        Me.EntryID = EntryID
    End Sub

    Public ReadOnly Property EntryID As String

End Class

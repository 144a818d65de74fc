Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Wraps one compose window and keeps its own Track and CRM toggles, which start from the global defaults.
''' It raises Close when its inspector closes, and InvalidateControl for both toggles when the window comes to the
''' front, so the ribbon reads this window's state again.
''' </summary>
Public Class OutlookInspector

    Private WithEvents m_Events As Outlook.InspectorEvents_10_Event
    Private m_Window As Outlook.Inspector

    Public Event Close As EventHandler
    Public Event InvalidateControl As EventHandler(Of InvalidateEventArgs)

    Public Property ToggleButton As Boolean = gTrackON
    Public Property ToggleButton2 As Boolean = gCrmON

    Public Sub New(ByVal Inspector As Outlook.Inspector)
        m_Window = Inspector
        m_Events = Inspector
    End Sub

    Public ReadOnly Property Window As Outlook.Inspector
        Get
            Return m_Window
        End Get
    End Property

    Private Sub m_Events_Activate() Handles m_Events.Activate
        RaiseEvent InvalidateControl(Me, New InvalidateEventArgs("ToggleButton1"))
        RaiseEvent InvalidateControl(Me, New InvalidateEventArgs("ToggleButton2"))
    End Sub

    Private Sub m_Events_Close() Handles m_Events.Close
        m_Events = Nothing
        m_Window = Nothing
        RaiseEvent Close(Me, EventArgs.Empty)
    End Sub

    Public Class InvalidateEventArgs
        Inherits EventArgs

        Public Sub New(ByVal controlID As String)
            Me.ControlID = controlID
        End Sub

        Public ReadOnly Property ControlID As String
    End Class

End Class

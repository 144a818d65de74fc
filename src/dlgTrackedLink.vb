''' <summary>
''' Closes with DialogResult.Yes from OK or No from Cancel, and with either button, a ticked
''' chkShowMsg clears gShowTrackedLinks and saves Show_Tracked_Links as False.
''' </summary>
Public Class dlgTrackedLink

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If chkShowMsg.Checked = True Then
            gShowTrackedLinks = False
            ' Save writes the cleared setting to disk at once, so it persists into later sessions.
            My.Settings.Show_Tracked_Links = False
            My.Settings.Save()
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        If chkShowMsg.Checked = True Then
            gShowTrackedLinks = False
            My.Settings.Show_Tracked_Links = False
            My.Settings.Save()
        End If
        ' No, not Cancel, so callers see the same Yes/No pair whichever button closed the dialog.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

End Class

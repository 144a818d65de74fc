''' <summary>
''' Closes the dialog with a yes-or-no answer: OK sets DialogResult to Yes, and Cancel sets it to
''' No.
''' </summary>
Public Class dlgTrackOpens

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel returns No rather than DialogResult.Cancel, so a caller that checks only for Yes
        ' treats both the same way.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

End Class

''' <summary>
''' Returns Yes or No to the caller by button, and on either button a ticked chkShowMsg clears
''' gShowCRMSync and saves Show_CRM_Sync as False.
''' </summary>
Public Class dlgCRMSync

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Without Save, the setting change would not outlast this run.
        If chkShowMsg.Checked Then
            gShowCRMSync = False
            My.Settings.Show_CRM_Sync = False
            My.Settings.Save()
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Yes

        Me.Close()


    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        If chkShowMsg.Checked Then
            gShowCRMSync = False
            My.Settings.Show_CRM_Sync = False
            My.Settings.Save()
        End If

        ' Cancel yields No rather than Cancel, so callers test Yes against No.
        Me.DialogResult = Windows.Forms.DialogResult.No

        Me.Close()

    End Sub

End Class

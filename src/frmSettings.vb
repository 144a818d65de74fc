' Settings dialog: Load copies the shared global flags and request timeout into the controls, the
' checkbox Click handlers only change the on/off pictures and CRM box visibility, and Save
' validates the timeout, writes the controls back to the globals and then persists them to
' My.Settings. Cancel closes without touching any global, so edits made on the form are discarded.
Imports System.Drawing.Drawing2D
Public Class frmSettings


    ''' <summary>
    ''' Checks run in order (present, numeric, at least 1000 ms, at most Integer.MaxValue). A failure focuses the box and
    ''' returns before any global or setting changes, so nothing is applied or saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The trimmed text is written back to the box, so every later check and the final Integer
        ' conversion use the same value.
        txtTimeout.Text = Trim(txtTimeout.Text)
        If txtTimeout.Text = "" Then
            MsgBox("Web Request time-out must be entered", , "Ralsarex")
            txtTimeout.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtTimeout.Text) Then
            MsgBox("Web Request time-out must be numeric", , "Ralsarex")
            txtTimeout.Focus()
            Exit Sub
        End If
        If CDbl(txtTimeout.Text) < 1000 Then
            MsgBox("Web Request time-out minimum = 1000", , "Ralsarex")
            txtTimeout.Focus()
            Exit Sub
        End If
        ' Checked as Double so that the conversion to Integer further down cannot overflow; for
        ' example "3000000000" is rejected here.
        If CDbl(txtTimeout.Text) > Integer.MaxValue Then
            MsgBox("Web Request time-out maximum = " & Integer.MaxValue, , "Ralsarex")
            txtTimeout.Focus()
            Exit Sub
        End If
        ' The global is updated whatever the user answers; Yes only also sets ThisAddIn.bolIMTrack
        ' and calls ResetToggleButton.
        If Not gTrackON = chkTrack.Checked Then
            gTrackON = chkTrack.Checked
            If MessageBox.Show("Would you like to apply the Track change to all Open messages?", "Ralsarex", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ThisAddIn.bolIMTrack = gTrackON
                ThisAddIn.ResetToggleButton()
            End If
        End If
        ' gUserPattern is recomputed only when this flag actually changes, and only after the new
        ' flag value is stored.
        If Not gTrackLMOnly = chkTrackLMOnly.Checked Then
            gTrackLMOnly = chkTrackLMOnly.Checked
            gUserPattern = uGetPattern()
        End If
        ' CType rounds a fractional entry that passed the checks, so "1500.7" is stored as 1501.
        gRequestTimeout = CType(txtTimeout.Text, Integer)
        gCancelSend = chkCancelSend.Checked
        gVerifyLink = chkVerify.Checked
        gBypassProxy = chkProxy.Checked

        ' The CRM option is applied before the CRM on/off flag; a change here calls
        ' ResetToggleButton2 with False, while the Yes answer below calls it with True.
        If Not gCrmOption = chkCRMOption.Checked Then
            gCrmOption = chkCRMOption.Checked
            ThisAddIn.ResetToggleButton2(False)
        End If

        If Not gCrmON = chkCRM.Checked Then
            gCrmON = chkCRM.Checked
            If MessageBox.Show("Would you like to apply the CRM change to all Open messages?", "Ralsarex", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ThisAddIn.bolIMCRM = gCrmON
                ThisAddIn.ResetToggleButton2(True)
            End If
        End If

        gRequestTimeout = CType(txtTimeout.Text, Integer)
        gCancelSend = chkCancelSend.Checked
        gVerifyLink = chkVerify.Checked

        ' Track and CRM defaults are saved from the globals, so they persist even when the user
        ' answered No to applying them to open messages.
        My.Settings.Request_Timeout = gRequestTimeout
        My.Settings.Verify_Links = gVerifyLink
        My.Settings.Cancel_Send = gCancelSend
        My.Settings.Track_Default_ON = gTrackON
        My.Settings.CRM_Default_ON = gCrmON
        My.Settings.CRM_Option_Enabled = gCrmOption
        My.Settings.Bypass_Proxy = gBypassProxy
        My.Settings.Track_LM_Only = gTrackLMOnly

        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkTrack.Checked = gTrackON
        chkTrackLMOnly.Checked = gTrackLMOnly
        ' The Integer global is converted implicitly to text for the box.
        txtTimeout.Text = gRequestTimeout
        chkCancelSend.Checked = gCancelSend
        chkVerify.Checked = gVerifyLink
        chkCRM.Checked = gCrmON
        chkCRMOption.Checked = gCrmOption
        chkProxy.Checked = gBypassProxy
        If gTrackON = True Then
            picTrackOn.Visible = True
            picTrackOff.Visible = False
        Else
            picTrackOn.Visible = False
            picTrackOff.Visible = True
        End If
        ' The CRM checkbox is shown only while the CRM option is enabled, matching what
        ' chkCRMOption_Click does at run time.
        If gCrmOption = False Then
            chkCRM.Visible = False
        Else
            chkCRM.Visible = True
        End If
        If gCrmON = True Then
            picCRMOn.Visible = True
            picCRMOff.Visible = False
        Else
            picCRMOn.Visible = False
            picCRMOff.Visible = True
        End If
        ' The advanced panel always starts collapsed, whatever state it was in when the form last
        ' closed.
        panAdvanced.Visible = False
    End Sub

    Private Sub frmSettings_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The gradient spans the whole form, running from dark gray at the top left to light gray
        ' at the bottom right; the brush is disposed after each paint.
        Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
        Dim lgBrush As New LinearGradientBrush(rect, Color.FromArgb(50, 50, 50), Color.FromArgb(220, 220, 220), LinearGradientMode.ForwardDiagonal)
        e.Graphics.FillRectangle(lgBrush, rect)
        lgBrush.Dispose()
    End Sub
    Private Sub chkTrack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTrack.Click
        ' Only the pictures change here; gTrackON is updated only when Save is clicked.
        If chkTrack.Checked = True Then
            picTrackOn.Visible = True
            picTrackOff.Visible = False
        Else
            picTrackOn.Visible = False
            picTrackOff.Visible = True
        End If
    End Sub

    Private Sub chkCRM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCRM.Click
        If chkCRM.Checked = True Then
            picCRMOn.Visible = True
            picCRMOff.Visible = False
        Else
            picCRMOn.Visible = False
            picCRMOff.Visible = True
        End If
    End Sub

    Private Sub chkCRMOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCRMOption.Click
        ' Both branches clear the CRM checkbox and show the off picture, so toggling the option
        ' always resets CRM to off. The pictures are set directly because setting Checked in code
        ' does not raise chkCRM's Click handler.
        If chkCRMOption.Checked = False Then
            chkCRM.Visible = False
            chkCRM.Checked = False
            picCRMOn.Visible = False
            picCRMOff.Visible = True
        Else
            chkCRM.Visible = True
            chkCRM.Checked = False
            picCRMOn.Visible = False
            picCRMOff.Visible = True
        End If
    End Sub
    Private Sub lblAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAdvanced.Click
        ' Each click toggles the panel, and the label colour shows whether it is open.
        If panAdvanced.Visible = False Then
            panAdvanced.Visible = True
            lblAdvanced.ForeColor = Color.BlueViolet
        Else
            panAdvanced.Visible = False
            lblAdvanced.ForeColor = Color.Blue
        End If
    End Sub

    Private Sub lblCRMKB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCRMKB.Click
        ' Opens the knowledge-base page with the system's default handler; any failure is passed
        ' to handleError along with the form and method names.
        Try
            Process.Start("http://support.example/community/knowledgebase/how-to-use-crm-sync")
        Catch ex As Exception
            Call handleError(ex, "frmSettings", "lblCRMKB_Click", "")
        End Try
    End Sub

End Class

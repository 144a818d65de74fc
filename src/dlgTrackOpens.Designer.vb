<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgTrackOpens
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgTrackOpens))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.labMsgStyle = New System.Windows.Forms.Label()
        Me.labCriticalLevel = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rtbMessage = New System.Windows.Forms.RichTextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.labState = New System.Windows.Forms.Label()
        Me.panOK = New System.Windows.Forms.Panel()
        Me.panCancel = New System.Windows.Forms.Panel()
        Me.picDebug = New System.Windows.Forms.PictureBox()
        Me.picInfo = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.panOK.SuspendLayout()
        Me.panCancel.SuspendLayout()
        CType(Me.picDebug, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(0, 7)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(82, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Yes"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(0, 7)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(82, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "No"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.picDebug)
        Me.Panel1.Controls.Add(Me.labMsgStyle)
        Me.Panel1.Controls.Add(Me.labCriticalLevel)
        Me.Panel1.Controls.Add(Me.picInfo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(73, 174)
        Me.Panel1.TabIndex = 0
        '
        'labMsgStyle
        '
        Me.labMsgStyle.AutoSize = True
        Me.labMsgStyle.Location = New System.Drawing.Point(38, 210)
        Me.labMsgStyle.Name = "labMsgStyle"
        Me.labMsgStyle.Size = New System.Drawing.Size(13, 13)
        Me.labMsgStyle.TabIndex = 7
        Me.labMsgStyle.Text = "0"
        Me.labMsgStyle.Visible = False
        '
        'labCriticalLevel
        '
        Me.labCriticalLevel.AutoSize = True
        Me.labCriticalLevel.Location = New System.Drawing.Point(19, 210)
        Me.labCriticalLevel.Name = "labCriticalLevel"
        Me.labCriticalLevel.Size = New System.Drawing.Size(13, 13)
        Me.labCriticalLevel.TabIndex = 6
        Me.labCriticalLevel.Text = "0"
        Me.labCriticalLevel.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.rtbMessage)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(73, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(20, 30, 20, 20)
        Me.Panel2.Size = New System.Drawing.Size(394, 174)
        Me.Panel2.TabIndex = 1
        '
        'rtbMessage
        '
        Me.rtbMessage.AcceptsTab = True
        Me.rtbMessage.BackColor = System.Drawing.Color.White
        Me.rtbMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbMessage.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbMessage.Location = New System.Drawing.Point(20, 30)
        Me.rtbMessage.Name = "rtbMessage"
        Me.rtbMessage.ReadOnly = True
        Me.rtbMessage.Size = New System.Drawing.Size(354, 124)
        Me.rtbMessage.TabIndex = 0
        Me.rtbMessage.Text = "A setting required to track messages was not able to be set during installation, " & _
            "but has now been set." & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Please restart Outlook for the changes to take effect." & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Send message anyway" & _
            " without tracking?"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.labState)
        Me.Panel3.Controls.Add(Me.panOK)
        Me.Panel3.Controls.Add(Me.panCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 174)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(467, 37)
        Me.Panel3.TabIndex = 2
        '
        'labState
        '
        Me.labState.AutoSize = True
        Me.labState.Location = New System.Drawing.Point(227, 12)
        Me.labState.Name = "labState"
        Me.labState.Size = New System.Drawing.Size(13, 13)
        Me.labState.TabIndex = 7
        Me.labState.Text = "0"
        Me.labState.Visible = False
        '
        'panOK
        '
        Me.panOK.Controls.Add(Me.OK_Button)
        Me.panOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.panOK.Location = New System.Drawing.Point(279, 0)
        Me.panOK.Name = "panOK"
        Me.panOK.Size = New System.Drawing.Size(94, 37)
        Me.panOK.TabIndex = 0
        '
        'panCancel
        '
        Me.panCancel.Controls.Add(Me.Cancel_Button)
        Me.panCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.panCancel.Location = New System.Drawing.Point(373, 0)
        Me.panCancel.Name = "panCancel"
        Me.panCancel.Size = New System.Drawing.Size(94, 37)
        Me.panCancel.TabIndex = 1
        '
        'picDebug
        '
        Me.picDebug.Image = Global.Landenix.My.Resources.Resources.debug_48
        Me.picDebug.Location = New System.Drawing.Point(12, 175)
        Me.picDebug.Name = "picDebug"
        Me.picDebug.Size = New System.Drawing.Size(48, 48)
        Me.picDebug.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDebug.TabIndex = 8
        Me.picDebug.TabStop = False
        '
        'picInfo
        '
        Me.picInfo.Image = Global.Landenix.My.Resources.Resources.info_48
        Me.picInfo.Location = New System.Drawing.Point(12, 30)
        Me.picInfo.Name = "picInfo"
        Me.picInfo.Size = New System.Drawing.Size(48, 48)
        Me.picInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picInfo.TabIndex = 4
        Me.picInfo.TabStop = False
        '
        'dlgTrackOpens
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(467, 211)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgTrackOpens"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ralsarex"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.panOK.ResumeLayout(False)
        Me.panCancel.ResumeLayout(False)
        CType(Me.picDebug, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rtbMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents picInfo As System.Windows.Forms.PictureBox
    Friend WithEvents labMsgStyle As System.Windows.Forms.Label
    Friend WithEvents labCriticalLevel As System.Windows.Forms.Label
    Friend WithEvents picDebug As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents panCancel As System.Windows.Forms.Panel
    Friend WithEvents panOK As System.Windows.Forms.Panel
    Friend WithEvents labState As System.Windows.Forms.Label

End Class

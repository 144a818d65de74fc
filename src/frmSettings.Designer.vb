<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.chkVerify = New System.Windows.Forms.CheckBox()
        Me.chkCancelSend = New System.Windows.Forms.CheckBox()
        Me.chkTrack = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkTrackLMOnly = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblCRMKB = New System.Windows.Forms.Label()
        Me.lblAdvanced = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.picCRMOn = New System.Windows.Forms.PictureBox()
        Me.chkCRM = New System.Windows.Forms.CheckBox()
        Me.chkCRMOption = New System.Windows.Forms.CheckBox()
        Me.picCRMOff = New System.Windows.Forms.PictureBox()
        Me.picTrackOff = New System.Windows.Forms.PictureBox()
        Me.picTrackOn = New System.Windows.Forms.PictureBox()
        Me.panAdvanced = New System.Windows.Forms.Panel()
        Me.chkProxy = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.picCRMOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCRMOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTrackOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTrackOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAdvanced.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(258, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 14)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "milliseconds"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(44, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 14)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Web Request Time-out"
        '
        'txtTimeout
        '
        Me.txtTimeout.Location = New System.Drawing.Point(182, 93)
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(70, 20)
        Me.txtTimeout.TabIndex = 3
        '
        'chkVerify
        '
        Me.chkVerify.AutoSize = True
        Me.chkVerify.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVerify.Location = New System.Drawing.Point(47, 13)
        Me.chkVerify.Name = "chkVerify"
        Me.chkVerify.Size = New System.Drawing.Size(146, 18)
        Me.chkVerify.TabIndex = 1
        Me.chkVerify.Text = "Verify links to Resolve"
        Me.chkVerify.UseVisualStyleBackColor = True
        '
        'chkCancelSend
        '
        Me.chkCancelSend.AutoSize = True
        Me.chkCancelSend.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCancelSend.Location = New System.Drawing.Point(47, 37)
        Me.chkCancelSend.Name = "chkCancelSend"
        Me.chkCancelSend.Size = New System.Drawing.Size(169, 18)
        Me.chkCancelSend.TabIndex = 2
        Me.chkCancelSend.Text = "Cancel if unresolved exist "
        Me.chkCancelSend.UseVisualStyleBackColor = True
        '
        'chkTrack
        '
        Me.chkTrack.AutoSize = True
        Me.chkTrack.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTrack.Location = New System.Drawing.Point(50, 57)
        Me.chkTrack.Name = "chkTrack"
        Me.chkTrack.Size = New System.Drawing.Size(167, 18)
        Me.chkTrack.TabIndex = 0
        Me.chkTrack.Text = "Track Message Default On"
        Me.chkTrack.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(3, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 27)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Apply"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(122, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkTrackLMOnly
        '
        Me.chkTrackLMOnly.AutoSize = True
        Me.chkTrackLMOnly.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTrackLMOnly.Location = New System.Drawing.Point(50, 81)
        Me.chkTrackLMOnly.Name = "chkTrackLMOnly"
        Me.chkTrackLMOnly.Size = New System.Drawing.Size(199, 18)
        Me.chkTrackLMOnly.TabIndex = 12
        Me.chkTrackLMOnly.Text = "Only track links in Link Manager"
        Me.chkTrackLMOnly.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(635, 61)
        Me.Panel1.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(45, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 26)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Settings"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 431)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 15, 20, 15)
        Me.Panel2.Size = New System.Drawing.Size(635, 57)
        Me.Panel2.TabIndex = 14
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Controls.Add(Me.btnSave)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(390, 15)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(225, 27)
        Me.Panel4.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(47, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 15)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Tracking Options:"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label6.Location = New System.Drawing.Point(0, 195)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(635, 10)
        Me.Label6.TabIndex = 15
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.lblCRMKB)
        Me.Panel6.Controls.Add(Me.lblAdvanced)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.picCRMOn)
        Me.Panel6.Controls.Add(Me.chkCRM)
        Me.Panel6.Controls.Add(Me.chkCRMOption)
        Me.Panel6.Controls.Add(Me.picCRMOff)
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Controls.Add(Me.picTrackOff)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me.picTrackOn)
        Me.Panel6.Controls.Add(Me.chkTrack)
        Me.Panel6.Controls.Add(Me.chkTrackLMOnly)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 61)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(635, 205)
        Me.Panel6.TabIndex = 13
        '
        'lblCRMKB
        '
        Me.lblCRMKB.AutoSize = True
        Me.lblCRMKB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCRMKB.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCRMKB.ForeColor = System.Drawing.Color.Blue
        Me.lblCRMKB.Location = New System.Drawing.Point(509, 57)
        Me.lblCRMKB.Name = "lblCRMKB"
        Me.lblCRMKB.Size = New System.Drawing.Size(21, 15)
        Me.lblCRMKB.TabIndex = 24
        Me.lblCRMKB.Text = "(?)"
        '
        'lblAdvanced
        '
        Me.lblAdvanced.AutoSize = True
        Me.lblAdvanced.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAdvanced.Font = New System.Drawing.Font("Calibri", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdvanced.ForeColor = System.Drawing.Color.Blue
        Me.lblAdvanced.Location = New System.Drawing.Point(47, 162)
        Me.lblAdvanced.Name = "lblAdvanced"
        Me.lblAdvanced.Size = New System.Drawing.Size(106, 15)
        Me.lblAdvanced.TabIndex = 23
        Me.lblAdvanced.Text = "Advanced Settings"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(368, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 15)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "CRM Sync Options:"
        '
        'picCRMOn
        '
        Me.picCRMOn.Image = My.Resources.Resources.crm_on_pic
        Me.picCRMOn.Location = New System.Drawing.Point(549, 25)
        Me.picCRMOn.Name = "picCRMOn"
        Me.picCRMOn.Size = New System.Drawing.Size(42, 69)
        Me.picCRMOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picCRMOn.TabIndex = 20
        Me.picCRMOn.TabStop = False
        '
        'chkCRM
        '
        Me.chkCRM.AutoSize = True
        Me.chkCRM.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCRM.Location = New System.Drawing.Point(371, 81)
        Me.chkCRM.Name = "chkCRM"
        Me.chkCRM.Size = New System.Drawing.Size(111, 18)
        Me.chkCRM.TabIndex = 18
        Me.chkCRM.Text = "CRM Default On"
        Me.chkCRM.UseVisualStyleBackColor = True
        '
        'chkCRMOption
        '
        Me.chkCRMOption.AutoSize = True
        Me.chkCRMOption.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCRMOption.Location = New System.Drawing.Point(371, 57)
        Me.chkCRMOption.Name = "chkCRMOption"
        Me.chkCRMOption.Size = New System.Drawing.Size(136, 18)
        Me.chkCRMOption.TabIndex = 17
        Me.chkCRMOption.Text = "CRM Option Enabled"
        Me.chkCRMOption.UseVisualStyleBackColor = True
        '
        'picCRMOff
        '
        Me.picCRMOff.Image = My.Resources.Resources.crm_off_pic
        Me.picCRMOff.Location = New System.Drawing.Point(549, 25)
        Me.picCRMOff.Name = "picCRMOff"
        Me.picCRMOff.Size = New System.Drawing.Size(42, 69)
        Me.picCRMOff.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picCRMOff.TabIndex = 16
        Me.picCRMOff.TabStop = False
        '
        'picTrackOff
        '
        Me.picTrackOff.Image = My.Resources.Resources.track_off_pic
        Me.picTrackOff.Location = New System.Drawing.Point(264, 25)
        Me.picTrackOff.Name = "picTrackOff"
        Me.picTrackOff.Size = New System.Drawing.Size(42, 69)
        Me.picTrackOff.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTrackOff.TabIndex = 2
        Me.picTrackOff.TabStop = False
        '
        'picTrackOn
        '
        Me.picTrackOn.Image = My.Resources.Resources.track_on_pic
        Me.picTrackOn.Location = New System.Drawing.Point(264, 25)
        Me.picTrackOn.Name = "picTrackOn"
        Me.picTrackOn.Size = New System.Drawing.Size(42, 69)
        Me.picTrackOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTrackOn.TabIndex = 1
        Me.picTrackOn.TabStop = False
        '
        'panAdvanced
        '
        Me.panAdvanced.BackColor = System.Drawing.Color.White
        Me.panAdvanced.Controls.Add(Me.chkProxy)
        Me.panAdvanced.Controls.Add(Me.Label2)
        Me.panAdvanced.Controls.Add(Me.txtTimeout)
        Me.panAdvanced.Controls.Add(Me.Label1)
        Me.panAdvanced.Controls.Add(Me.chkCancelSend)
        Me.panAdvanced.Controls.Add(Me.chkVerify)
        Me.panAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAdvanced.Location = New System.Drawing.Point(0, 0)
        Me.panAdvanced.Name = "panAdvanced"
        Me.panAdvanced.Size = New System.Drawing.Size(635, 165)
        Me.panAdvanced.TabIndex = 16
        '
        'chkProxy
        '
        Me.chkProxy.AutoSize = True
        Me.chkProxy.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProxy.Location = New System.Drawing.Point(47, 61)
        Me.chkProxy.Name = "chkProxy"
        Me.chkProxy.Size = New System.Drawing.Size(94, 18)
        Me.chkProxy.TabIndex = 6
        Me.chkProxy.Text = "Bypass Proxy"
        Me.chkProxy.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.panAdvanced)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 266)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(635, 165)
        Me.Panel3.TabIndex = 25
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(635, 488)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ralsarex - Settings"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.picCRMOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCRMOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTrackOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTrackOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAdvanced.ResumeLayout(False)
        Me.panAdvanced.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkTrack As System.Windows.Forms.CheckBox
    Friend WithEvents chkCancelSend As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkVerify As System.Windows.Forms.CheckBox
    Friend WithEvents chkTrackLMOnly As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents picTrackOn As System.Windows.Forms.PictureBox
    Friend WithEvents picTrackOff As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents picCRMOn As System.Windows.Forms.PictureBox
    Friend WithEvents chkCRM As System.Windows.Forms.CheckBox
    Friend WithEvents chkCRMOption As System.Windows.Forms.CheckBox
    Friend WithEvents picCRMOff As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblAdvanced As System.Windows.Forms.Label
    Friend WithEvents panAdvanced As System.Windows.Forms.Panel
    Friend WithEvents lblCRMKB As System.Windows.Forms.Label
    Friend WithEvents chkProxy As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLinks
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
        Me.panButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnNewFolder = New System.Windows.Forms.Button()
        Me.btnEditFolder = New System.Windows.Forms.Button()
        Me.btnDeleteFolder = New System.Windows.Forms.Button()
        Me.btnNewLink = New System.Windows.Forms.Button()
        Me.btnEditLink = New System.Windows.Forms.Button()
        Me.btnDeleteLink = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tvwFolders = New System.Windows.Forms.TreeView()
        Me.dgvLinks = New System.Windows.Forms.DataGridView()
        Me.colTrack = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colURL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.panButtons.SuspendLayout()
        CType(Me.dgvLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panButtons
        '
        Me.panButtons.Controls.Add(Me.btnNewFolder)
        Me.panButtons.Controls.Add(Me.btnEditFolder)
        Me.panButtons.Controls.Add(Me.btnDeleteFolder)
        Me.panButtons.Controls.Add(Me.btnNewLink)
        Me.panButtons.Controls.Add(Me.btnEditLink)
        Me.panButtons.Controls.Add(Me.btnDeleteLink)
        Me.panButtons.Controls.Add(Me.btnSave)
        Me.panButtons.Controls.Add(Me.btnClose)
        Me.panButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.panButtons.Location = New System.Drawing.Point(0, 0)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.panButtons.Size = New System.Drawing.Size(744, 39)
        Me.panButtons.TabIndex = 0
        '
        'btnNewFolder
        '
        Me.btnNewFolder.Name = "btnNewFolder"
        Me.btnNewFolder.Size = New System.Drawing.Size(85, 23)
        Me.btnNewFolder.TabIndex = 0
        Me.btnNewFolder.Text = "New Folder"
        '
        'btnEditFolder
        '
        Me.btnEditFolder.Name = "btnEditFolder"
        Me.btnEditFolder.Size = New System.Drawing.Size(85, 23)
        Me.btnEditFolder.TabIndex = 1
        Me.btnEditFolder.Text = "Rename Folder"
        '
        'btnDeleteFolder
        '
        Me.btnDeleteFolder.Name = "btnDeleteFolder"
        Me.btnDeleteFolder.Size = New System.Drawing.Size(85, 23)
        Me.btnDeleteFolder.TabIndex = 2
        Me.btnDeleteFolder.Text = "Delete Folder"
        '
        'btnNewLink
        '
        Me.btnNewLink.Name = "btnNewLink"
        Me.btnNewLink.Size = New System.Drawing.Size(85, 23)
        Me.btnNewLink.TabIndex = 3
        Me.btnNewLink.Text = "New Link"
        '
        'btnEditLink
        '
        Me.btnEditLink.Name = "btnEditLink"
        Me.btnEditLink.Size = New System.Drawing.Size(85, 23)
        Me.btnEditLink.TabIndex = 4
        Me.btnEditLink.Text = "Edit Link"
        '
        'btnDeleteLink
        '
        Me.btnDeleteLink.Name = "btnDeleteLink"
        Me.btnDeleteLink.Size = New System.Drawing.Size(85, 23)
        Me.btnDeleteLink.TabIndex = 5
        Me.btnDeleteLink.Text = "Delete Link"
        '
        'btnSave
        '
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(85, 23)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        '
        'btnClose
        '
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(85, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        '
        'tvwFolders
        '
        Me.tvwFolders.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvwFolders.HideSelection = False
        Me.tvwFolders.Location = New System.Drawing.Point(0, 39)
        Me.tvwFolders.Name = "tvwFolders"
        Me.tvwFolders.Size = New System.Drawing.Size(180, 362)
        Me.tvwFolders.TabIndex = 1
        '
        'dgvLinks
        '
        Me.dgvLinks.AllowUserToAddRows = False
        Me.dgvLinks.AllowUserToDeleteRows = False
        Me.dgvLinks.AutoGenerateColumns = False
        Me.dgvLinks.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTrack, Me.colType, Me.colName, Me.colText, Me.colURL})
        Me.dgvLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLinks.Location = New System.Drawing.Point(180, 39)
        Me.dgvLinks.MultiSelect = False
        Me.dgvLinks.Name = "dgvLinks"
        Me.dgvLinks.ReadOnly = True
        Me.dgvLinks.RowHeadersVisible = False
        Me.dgvLinks.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLinks.Size = New System.Drawing.Size(564, 362)
        Me.dgvLinks.TabIndex = 2
        '
        'colTrack
        '
        Me.colTrack.DataPropertyName = "TrackLink"
        Me.colTrack.HeaderText = "Track"
        Me.colTrack.Name = "colTrack"
        Me.colTrack.Width = 45
        '
        'colType
        '
        Me.colType.DataPropertyName = "LinkTypeImg"
        Me.colType.HeaderText = ""
        Me.colType.Name = "colType"
        Me.colType.Width = 25
        '
        'colName
        '
        Me.colName.DataPropertyName = "LinkName"
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.Width = 130
        '
        'colText
        '
        Me.colText.DataPropertyName = "LinkText"
        Me.colText.HeaderText = "Text to display"
        Me.colText.Name = "colText"
        Me.colText.Width = 150
        '
        'colURL
        '
        Me.colURL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colURL.DataPropertyName = "LinkURL"
        Me.colURL.HeaderText = "Address"
        Me.colURL.Name = "colURL"
        '
        'frmLinks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 401)
        Me.Controls.Add(Me.dgvLinks)
        Me.Controls.Add(Me.tvwFolders)
        Me.Controls.Add(Me.panButtons)
        Me.Name = "frmLinks"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Link Manager"
        Me.panButtons.ResumeLayout(False)
        CType(Me.dgvLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnNewFolder As System.Windows.Forms.Button
    Friend WithEvents btnEditFolder As System.Windows.Forms.Button
    Friend WithEvents btnDeleteFolder As System.Windows.Forms.Button
    Friend WithEvents btnNewLink As System.Windows.Forms.Button
    Friend WithEvents btnEditLink As System.Windows.Forms.Button
    Friend WithEvents btnDeleteLink As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents tvwFolders As System.Windows.Forms.TreeView
    Friend WithEvents dgvLinks As System.Windows.Forms.DataGridView
    Friend WithEvents colTrack As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colURL As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

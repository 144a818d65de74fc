' Adds a new folder or renames an existing one in a tree of links, keeping the shared link table
' in step with the tree. The caller passes the mode, node and current name to Show, and Load reads
' them to set the title and text box. Save_Record runs from the Save button or the Enter key. It
' checks the trimmed name and looks for an active folder with that name. It then adds a node and a
' table row, or renames the node and the old folder's rows, sets the shared change flag and
' closes.
Imports Landenix.modUtilities

Public Class frmFolderMtce
    ''' <summary>
    ''' Holds "NEW" or "EDIT"; any other value skips both Select blocks, yet a save still sets the
    ''' change flag.
    ''' </summary>
    Private m_CurrentMode As String
    Private m_CurrentName As String
    Private m_Node As TreeNode

    ''' <summary>
    ''' Shadows Form.Show so the fields are set before ShowDialog raises Load, which reads them.
    ''' </summary>
    Public Shadows Sub Show(pmode As String, pnode As TreeNode, pname As String)
        m_CurrentMode = pmode
        m_Node = pnode
        m_CurrentName = pname
        ShowDialog()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Save_Record()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmFolderMtce_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Select Case m_CurrentMode
            Case "NEW"
                Me.Text = "Add New Folder"
                txtName.Text = ""
            Case "EDIT"
                Me.Text = "Edit Folder"
                txtName.Text = m_CurrentName
        End Select
    End Sub

    Private Sub txtName_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Stops the Enter key from being passed on to the text box.
            e.SuppressKeyPress = True
            Save_Record()
        End If
    End Sub

    Public Sub Save_Record()

        txtName.Text = Trim(txtName.Text)

        If txtName.Text = "" Then
            MsgBox("Name must be entered", MsgBoxStyle.OkOnly, "Ralsarex")
            txtName.Focus()
            Return
        End If

        ' An unchanged name in edit mode closes without setting the change flag; the check is
        ' case-sensitive, so "reports" to "Reports" goes on.
        If txtName.Text = m_CurrentName And m_CurrentMode = "EDIT" Then
            Me.Close()
            Return
        End If

        'Make sure the description being entered doesn't include an invalid character.
        If txtName.Text.IndexOfAny(New Char() {"@"c, "."c, ","c, "!"c, "'"c, Chr(34)}) >= 0 Then
            MsgBox("Invalid characters used in name." & vbCrLf & "The invalid characters are: @,.!'""", MsgBoxStyle.OkOnly, "Ralsarex")
            txtName.Focus()
            Return
        End If

        ' Exact match only, so "company" is accepted.
        If txtName.Text = "Ignore Links" Or txtName.Text = "Company" Or txtName.Text = "Insert Links" Or txtName.Text = "Inactive Links" Then
            MsgBox("Name is reserved.", MsgBoxStyle.OkOnly, "Ralsarex")
            txtName.Focus()
            Return
        End If

        'See if this folder already exists
        Dim lv_dataview As DataView
        Dim lv_datatable As DataTable
        lv_dataview = New DataView(m_datatable)
        ' Doubling quotes keeps the filter literal valid, e.g. O'Neil becomes 'O''Neil'.
        lv_dataview.RowFilter = "Status = 'A' and LinkFolder = '" & Replace(txtName.Text, "'", "''") & "'"
        ' Distinct on LinkFolder, so the result holds zero or one row.
        lv_datatable = lv_dataview.ToTable(True, "LinkFolder")

        If lv_datatable.Rows.Count = 0 Then
            'Folder doesn't exist, let's add row
        Else
            ' A match on the node's own text, ignoring case, is the folder itself being recased,
            ' so it is allowed.
            If m_CurrentMode = "EDIT" And (UCase(txtName.Text) = UCase(m_Node.Text)) Then
            Else
                MsgBox("Folder already exists.", MsgBoxStyle.OkOnly, "Ralsarex")
                txtName.Focus()
                lv_dataview = Nothing
                lv_datatable = Nothing
                Exit Sub
            End If
        End If

        lv_dataview = Nothing
        lv_datatable = Nothing

        Select Case m_CurrentMode
            Case "NEW"
                Dim tnodeNew As TreeNode = m_parentnode.Nodes.Add(txtName.Text)
                tnodeNew.ImageIndex = 2
                tnodeNew.SelectedImageIndex = 2

                ' Values follow the table's column order; m_DTRow is stored as DTRow so later
                ' edits can index Rows by it.
                m_datatable.Rows.Add(False, ImageList1.Images(0), txtName.Text, "", "", "", ImageList1.Images(1), "Folder", 0, m_folderseq, txtName.Text, "", "", 0, m_DTRow, "A")
                m_DTRow += 1
                m_folderseq += 1
            Case "EDIT"
                m_Node.Text = txtName.Text
                'Need to update m_datatable with new name
                lv_dataview = New DataView(m_datatable)
                lv_dataview.RowFilter = "Status = 'A' and LinkFolder = '" & Replace(m_CurrentName, "'", "''") & "'"
                ' Each DTRow is used as a position in m_datatable.Rows, so it must equal the row's
                ' index.
                lv_datatable = lv_dataview.ToTable(False, "DTRow")
                Dim rowindex As Integer
                For Each row As Object In lv_datatable.Rows
                    rowindex = CInt(row("DTRow").ToString)
                    m_datatable.Rows(rowindex)("LinkFolder") = txtName.Text
                    ' Only the folder's own row also takes the new LinkName; link rows keep
                    ' theirs.
                    If m_datatable.Rows(rowindex)("LinkType") = "Folder" Then
                        m_datatable.Rows(rowindex)("LinkName") = txtName.Text
                    End If
                Next
                lv_dataview = Nothing
                lv_datatable = Nothing
        End Select

        bolLinkChanges = True
        Me.Close()

    End Sub

End Class

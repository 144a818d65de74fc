Imports System.IO
Imports System.Xml

''' <summary>
''' The Link Manager. The user's links file is read into m_datatable, shown as a tree of folders ("Insert Links" with
''' the user's folders under it, and "Ignore Links") and a grid of the selected folder's active links. Changes stay in
''' the table, where deleted rows keep their place with Status "D" so that DTRow stays each row's index, until Save
''' writes the active links back.
''' </summary>
Public Class frmLinks

    ''' <summary>
    ''' Root node for links whose LinkFolder is "Ignore Links". No folder row is ever made for it,
    ''' and Selected_Folder gives its text, so the grid and Write_Links both match on "Ignore
    ''' Links".
    ''' </summary>
    Private m_ignorenode As TreeNode

    Private Sub frmLinks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The columns in the order in which frmFolderMtce and frmLinkMtce add rows.
        If m_datatable.Columns.Count = 0 Then
            With m_datatable.Columns
                .Add("TrackLink", GetType(Boolean))
                .Add("LinkTypeImg", GetType(Image))
                .Add("LinkName", GetType(String))
                .Add("LinkText", GetType(String))
                .Add("LinkURL", GetType(String))
                .Add("LinkDate", GetType(String))
                .Add("LinkImg", GetType(Image))
                .Add("LinkType", GetType(String))
                .Add("LinkSeq", GetType(Integer))
                .Add("FolderSeq", GetType(Integer))
                .Add("LinkFolder", GetType(String))
                .Add("ImageFilename", GetType(String))
                .Add("ImageAltText", GetType(String))
                .Add("LinkID", GetType(Integer))
                .Add("DTRow", GetType(Integer))
                .Add("Status", GetType(String))
            End With
        End If
        ' Rows go and the counters restart at zero, so the first row read gets DTRow 0 and each
        ' later DTRow equals the row's index in m_datatable.
        m_datatable.Rows.Clear()
        m_linkseq = 0
        m_folderseq = 0
        m_DTRow = 0

        m_parentnode = tvwFolders.Nodes.Add("Insert Links")
        m_ignorenode = tvwFolders.Nodes.Add("Ignore Links")
        Read_Links()
        ' Rows added by Read_Links are not user changes, so closing right after loading asks
        ' nothing.
        bolLinkChanges = False

        m_parentnode.Expand()
        ' The view must exist before SelectedNode is set, because that raises AfterSelect, which
        ' calls Show_Folder and sets m_dataview.RowFilter.
        m_dataview = New DataView(m_datatable)
        dgvLinks.DataSource = m_dataview
        tvwFolders.SelectedNode = m_parentnode
        ' Applies the filter even when setting SelectedNode raises no AfterSelect.
        Show_Folder()
    End Sub

    Private Sub Read_Links()
        Try
            ' With no links file, the tree keeps just its two roots and the table stays empty.
            If Not File.Exists(gUserAppPath & gUserLinksFilename) Then Exit Sub

            Dim doc As New XmlDocument
            doc.Load(gUserAppPath & gUserLinksFilename)
            For Each node As XmlNode In doc.SelectNodes("userdata/userlinks/link")
                Dim linkfolder As String = NodeValue(node.SelectSingleNode("linkfolder"), "")
                Dim linktype As String = NodeValue(node.SelectSingleNode("linktype"), "")
                ' Only the text "true", in any case, turns tracking on; a missing or other value
                ' gives False.
                Dim tracklink As Boolean = LCase(NodeValue(node.SelectSingleNode("tracklink"), "false")) = "true"

                ' A folder row and node stand for each folder, made when its first link is read.
                If linkfolder <> "" And linkfolder <> "Ignore Links" And GetNodeByText(linkfolder, tvwFolders) Is Nothing Then
                    m_parentnode.Nodes.Add(linkfolder)
                    m_datatable.Rows.Add(False, Nothing, linkfolder, "", "", "", Nothing, "Folder", 0, m_folderseq, linkfolder, "", "", 0, m_DTRow, "A")
                    m_DTRow += 1
                    m_folderseq += 1
                End If

                ' A missing linkid gives 0. A linkid that CInt cannot convert throws, which ends
                ' the loop in the Catch: rows read up to then stay, and later links are not read.
                m_datatable.Rows.Add(tracklink, LinkImage(tracklink, linktype), NodeValue(node.SelectSingleNode("name"), ""), _
                                     NodeValue(node.SelectSingleNode("linktext"), ""), NodeValue(node.SelectSingleNode("weburl"), ""), _
                                     "", Nothing, linktype, m_linkseq, 0, linkfolder, NodeValue(node.SelectSingleNode("imagefilename"), ""), _
                                     NodeValue(node.SelectSingleNode("imagealttext"), ""), CInt(NodeValue(node.SelectSingleNode("linkid"), 0)), m_DTRow, "A")
                m_DTRow += 1
                m_linkseq += 1
            Next
        Catch ex As Exception
            handleError(ex, "frmLinks", "Read_Links", "")
        End Try
    End Sub

    ''' <summary>
    ''' The grid's icon for a link, by the same index that frmLinkMtce takes from its image list.
    ''' </summary>
    Private Function LinkImage(ByVal tracklink As Boolean, ByVal linktype As String) As Image
        ' Any index other than 0, 1 or 8 gets imagex_16.
        Select Case GetImageIndex(tracklink, linktype)
            Case 0
                Return My.Resources.text_16
            Case 1
                Return My.Resources.image_16
            Case 8
                Return My.Resources.textx_16
            Case Else
                Return My.Resources.imagex_16
        End Select
    End Function

    ''' <summary>
    ''' The LinkFolder value of the selected node: links of "Insert Links" itself have an empty folder.
    ''' </summary>
    Private Function Selected_Folder() As String
        ' Needs a selected node, since Nothing would throw on .Text.
        If tvwFolders.SelectedNode Is m_parentnode Then Return ""
        Return tvwFolders.SelectedNode.Text
    End Function

    Private Sub Show_Folder()
        ' Quotes are doubled for the filter expression, so a folder named Bob's becomes 'Bob''s'.
        ' Folder rows and rows marked "D" never reach the grid.
        m_dataview.RowFilter = "Status = 'A' and LinkType <> 'Folder' and LinkFolder = '" & Replace(Selected_Folder(), "'", "''") & "'"
    End Sub

    Private Sub tvwFolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwFolders.AfterSelect
        Show_Folder()
    End Sub

    Private Sub btnNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click
        Dim fFolder As New frmFolderMtce
        fFolder.Show("NEW", m_parentnode, "")
    End Sub

    Private Sub btnEditFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditFolder.Click
        ' Only the user's folders can be edited, not the two roots, whose Parent is Nothing.
        If tvwFolders.SelectedNode.Parent IsNot m_parentnode Then Exit Sub
        Dim fFolder As New frmFolderMtce
        fFolder.Show("EDIT", tvwFolders.SelectedNode, tvwFolders.SelectedNode.Text)
        ' Filters again by the selected node's text as it stands once frmFolderMtce.Show returns.
        Show_Folder()
    End Sub

    Private Sub btnDeleteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteFolder.Click
        If tvwFolders.SelectedNode.Parent IsNot m_parentnode Then Exit Sub
        ' The folder's row and its links.
        For Each row As DataRow In m_datatable.Select("Status = 'A' and LinkFolder = '" & Replace(Selected_Folder(), "'", "''") & "'")
            row("Status") = "D"
        Next
        tvwFolders.SelectedNode.Remove()
        ' Selecting the root raises AfterSelect, which shows the Insert Links grid in place of the
        ' removed folder.
        tvwFolders.SelectedNode = m_parentnode
        bolLinkChanges = True
    End Sub

    Private Sub btnNewLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewLink.Click
        Dim fLink As New frmLinkMtce
        fLink.Show("NEW", 0, tvwFolders.SelectedNode.Text, "", "", "", "", "")
    End Sub

    Private Sub btnEditLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditLink.Click
        If dgvLinks.CurrentRow Is Nothing Then Exit Sub
        ' Grid rows are bound to m_dataview, so DataBoundItem is a DataRowView. Its DTRow lets
        ' frmLinkMtce find the row in m_datatable.
        Dim row As DataRowView = dgvLinks.CurrentRow.DataBoundItem
        Dim fLink As New frmLinkMtce
        fLink.Show("EDIT", row("DTRow"), tvwFolders.SelectedNode.Text, row("LinkText"), row("LinkURL"), row("ImageFilename"), row("ImageAltText"), row("LinkName"))
    End Sub

    Private Sub btnDeleteLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteLink.Click
        If dgvLinks.CurrentRow Is Nothing Then Exit Sub
        Dim row As DataRowView = dgvLinks.CurrentRow.DataBoundItem
        ' The row filter then hides it, and Write_Links skips it.
        row.Row("Status") = "D"
        bolLinkChanges = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save_Links()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmLinks_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Answering No drops the table's changes, since nothing writes them; the flag is cleared
        ' either way.
        If bolLinkChanges Then
            If MsgBox("Save changes to your links?", MsgBoxStyle.YesNo, "Ralsarex") = MsgBoxResult.Yes Then
                Save_Links()
            End If
            bolLinkChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Backs the file up, writes the active links back, grouped as the Insert Links menu shows them (Insert Links,
    ''' each folder in turn, then Ignore Links), and reloads the lists so that the ribbon rebuilds the menu.
    ''' </summary>
    Private Sub Save_Links()
        Try
            Dim filepath As String = gUserAppPath & gUserLinksFilename
            SaveFile(filepath)
            ' Makes sure the folder exists before XmlWriter.Create opens the file in it; an
            ' existing folder is left as it is.
            Directory.CreateDirectory(gUserAppPath)

            ' The Using block closes the writer, so the file is complete before Load_User_Links
            ' reads it back.
            Using writer As XmlWriter = XmlWriter.Create(filepath, New XmlWriterSettings With {.Indent = True})
                writer.WriteStartElement("userdata")
                writer.WriteStartElement("userlinks")
                ' Links with an empty LinkFolder come first; they belong to Insert Links itself. A
                ' link is written only when its folder is "", "Ignore Links" or the LinkFolder of
                ' an active folder row.
                Write_Links(writer, "")
                For Each folder As DataRowView In New DataView(m_datatable, "Status = 'A' and LinkType = 'Folder'", "FolderSeq", DataViewRowState.CurrentRows)
                    Write_Links(writer, folder("LinkFolder"))
                Next
                Write_Links(writer, "Ignore Links")
                writer.WriteEndElement()
                writer.WriteEndElement()
            End Using

            ' Runs only when writing succeeded; after an error bolLinkChanges stays True, so
            ' closing asks again.
            Load_User_Links()
            gUserLinksLoaded = True
            bolRefresh = True
            bolLinkChanges = False
        Catch ex As Exception
            handleError(ex, "frmLinks", "Save_Links", "")
        End Try
    End Sub

    Private Sub Write_Links(ByVal writer As XmlWriter, ByVal linkfolder As String)
        ' Sorting by LinkSeq keeps the order in which links were read.
        For Each link As DataRowView In New DataView(m_datatable, "Status = 'A' and LinkType <> 'Folder' and LinkFolder = '" & Replace(linkfolder, "'", "''") & "'", "LinkSeq", DataViewRowState.CurrentRows)
            writer.WriteStartElement("link")
            ' ToString makes an empty cell, such as DBNull, into empty text.
            writer.WriteElementString("linkid", link("LinkID").ToString)
            writer.WriteElementString("name", link("LinkName").ToString)
            writer.WriteElementString("weburl", link("LinkURL").ToString)
            writer.WriteElementString("linktype", link("LinkType").ToString)
            writer.WriteElementString("linkfolder", linkfolder)
            writer.WriteElementString("imagefilename", link("ImageFilename").ToString)
            writer.WriteElementString("imagealttext", link("ImageAltText").ToString)
            writer.WriteElementString("linktext", link("LinkText").ToString)
            ' Lowercasing gives "true" or "false", the form Read_Links compares with.
            writer.WriteElementString("tracklink", LCase(link("TrackLink").ToString))
            writer.WriteEndElement()
        Next
    End Sub

End Class

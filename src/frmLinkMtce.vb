' Lets the user add one link to, or edit one link in, m_datatable, where each row's LinkFolder
' places it in a folder. The caller passes the mode, row index and current values to Show, which
' keeps them in fields before the modal dialog opens so the Load handler can fill the controls.
' Every save path runs through Save_Record. It validates the entries, checks the URL against
' active rows in other folders, then appends a row or overwrites row m_Row, and sets
' bolLinkChanges. Save & New switches the form to "NEW" mode but keeps the same folder.
Imports System.Drawing.Drawing2D

Public Class frmLinkMtce
    ''' <summary>
    ''' "NEW" appends a row; Load and Save_Record treat any other value as an edit of row m_Row.
    ''' </summary>
    Dim m_CurrentMode As String
    Dim m_CurrentFolder As String
    Dim m_CurrentText As String
    Dim m_CurrentURL As String
    Dim m_CurrentImage As String
    Dim m_CurrentAltImg As String
    Dim m_CurrentName As String
    ''' <summary>
    ''' The duplicate check compares this with the DTRow column, while the edit path indexes Rows by
    ''' it. The edited row is only exempted and updated correctly while its DTRow equals its
    ''' position in the table.
    ''' </summary>
    Dim m_Row As Integer

    ' Original values if Edit
    Dim sav_Link As String
    Dim sav_Group As String

    ''' <summary>
    ''' The values must be stored before ShowDialog because the Load handler reads them. ShowDialog
    ''' is modal, so this call returns only after the form closes.
    ''' </summary>
    Public Sub Show(ByVal pmode As String, ByVal prow As Integer, ByVal pfolder As String, ByVal ptext As String, ByVal purl As String, ByVal pimage As String, ByVal palt As String, ByVal pname As String)
        m_CurrentMode = pmode
        m_Row = prow
        m_CurrentFolder = pfolder
        m_CurrentText = ptext
        m_CurrentURL = purl
        m_CurrentImage = pimage
        m_CurrentAltImg = palt
        m_CurrentName = pname
        Me.ShowDialog()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ' Validate the entries and Save
    Public Function Save_Record() As Boolean
        Try
            ' Trimmed values are written back to the boxes, so the saved row holds them. The
            ' address combo is not trimmed.
            txtInsertName.Text = Trim(txtInsertName.Text)
            txtLinkText.Text = Trim(txtLinkText.Text)

            ' Check that required information is populated
            If txtInsertName.Text = "" Then
                MsgBox("Insert Link Name must be entered", , "Ralsarex")
                txtInsertName.Focus()
                Save_Record = False
                Exit Function
            End If
            ' default Link Text when it is Null as is the case with manual link entry in Ignore Folder
            If m_CurrentFolder = "Ignore Links" And txtLinkText.Text = "" Then
                txtLinkText.Text = txtInsertName.Text
            End If
            If txtLinkText.Text = "" And cboType.Text = "Text" And m_CurrentFolder <> "Ignore Links" Then
                MsgBox("Text to Display must be entered", , "Ralsarex")
                txtLinkText.Focus()
                Save_Record = False
                Exit Function
            End If
            If cboLink.Text = "" Then
                MsgBox("Hyperlink Address must be entered", , "Ralsarex")
                cboLink.Focus()
                Save_Record = False
                Exit Function
            End If
            If Not Valid_Link(cboLink.Text) Then
                MsgBox("Invalid Address format", , "Ralsarex")
                cboLink.Focus()
                Save_Record = False
                Exit Function
            End If

            ' Image links need a location instead of display text.
            If cboType.Text = "Image" And txtImage.Text = "" Then
                MsgBox("Image Location must be entered", , "Ralsarex")
                txtImage.Focus()
                Save_Record = False
                Exit Function
            End If

            ' Check that this link does not exist in any of the other Folders
            If m_CurrentMode = "EDIT" And cboLink.Text = sav_Link Then

            Else
                ' The save step below still uses m_datatable, so a missing table ends in the Catch
                ' and the method returns False.
                If m_datatable Is Nothing Then GoTo SkipDupCheck
                Dim dv As New DataView(m_datatable)
                ' Single quotes are doubled for the RowFilter literal, so O'Neil becomes
                ' 'O''Neil'.
                dv.RowFilter = "Status = 'A' and LinkType <> 'Folder' and LinkURL = '" & cboLink.Text.Replace("'", "''") & "'"
                Dim dt1 As DataTable
                Dim dr As Object
                Dim tgroup As String
                Dim trow As Integer
                ' ToTable with True keeps distinct (LinkFolder, DTRow) pairs, one for each active
                ' non-folder row that already holds this address.
                dt1 = dv.ToTable(True, "LinkFolder", "DTRow")

                ' Use datatable for more speed
                For Each dr In dt1.Rows
                    tgroup = dr("LinkFolder").ToString
                    ' Insert Links rows are stored with an empty LinkFolder.
                    If tgroup = "" Then tgroup = "Insert Links"
                    trow = CInt(dr("DTRow").ToString)
                    ' Any match in the folder being saved to is rejected.
                    If tgroup = m_CurrentFolder Then
                        MsgBox("Link already exists in this Folder", , "Ralsarex")
                        cboLink.Focus()
                        Save_Record = False
                        Exit Function
                    End If

                    ' A match in Web Links is always allowed. A match in Ignore Links blocks the
                    ' save unless it is the row being edited. A match in any other folder blocks
                    ' only a save into Ignore Links. For example, saving into Ignore Links an
                    ' address already held by a row in Insert Links is refused.
                    Select Case tgroup
                        Case "Web Links"
                            'do nothing
                        Case "Ignore Links"
                            If m_CurrentMode = "EDIT" And trow = m_Row Then
                                ' can update it
                            Else
                                MsgBox("Link already exists in Ignore Links folder." & vbCrLf & "Cannot be in both locations", , "Ralsarex")
                                cboLink.Focus()
                                Save_Record = False
                                Exit Function
                            End If
                        Case Else
                            If m_CurrentMode = "EDIT" And trow = m_Row Then
                                ' can update it
                            Else
                                If m_CurrentFolder = "Ignore Links" Then
                                    MsgBox("Link already exists in Insert Link folder." & vbCrLf & "Cannot be in both locations", , "Ralsarex")
                                    cboLink.Focus()
                                    Save_Record = False
                                    Exit Function
                                End If
                            End If
                    End Select
                Next
            End If
SkipDupCheck:
            Dim tshow As Boolean
            ' Ignore Links rows are saved with a False show flag, which also selects the type icon
            ' through GetImageIndex.
            If m_CurrentFolder = "Ignore Links" Then
                tshow = False
            Else
                tshow = True
            End If
            Dim tIndex As Integer = GetImageIndex(tshow, cboType.Text)
            ' Save the record and return to caller
            ' Clear text or image fields based on Link Type
            If cboType.Text = "Text" Then
                txtImage.Text = ""
                txtAltImage.Text = ""
            Else
                txtLinkText.Text = ""
            End If


            Select Case m_CurrentMode
                Case "NEW"
                    Dim lfolder As String = m_CurrentFolder
                    ' Insert Links rows are stored with an empty LinkFolder, matching the mapping
                    ' in the duplicate check.
                    If m_CurrentFolder = "Insert Links" Then lfolder = ""
                    ' Values must follow m_datatable's column order. The new row gets a creation
                    ' timestamp, the current m_linkseq, DTRow m_DTRow and status "A", so the
                    ' Status filters above will see it.
                    m_datatable.Rows.Add(tshow, ImageList1.Images(tIndex),
                                         txtInsertName.Text, txtLinkText.Text, cboLink.Text, Format(Now, "yyyy-MM-dd HH:mm:ss"), ImageList1.Images(2),
                                         cboType.Text, m_linkseq, 0, lfolder, txtImage.Text, txtAltImage.Text, 0, m_DTRow, "A")
                    ' Both counters advance after each add, so the next new row gets the next
                    ' DTRow and sequence.
                    m_DTRow = m_DTRow + 1
                    m_linkseq = m_linkseq + 1
                Case Else

                    ' An edit overwrites only these named columns. The show flag, timestamp,
                    ' sequence and status keep their old values.
                    m_datatable.Rows(m_Row)("LinkTypeImg") = ImageList1.Images(tIndex)
                    If m_CurrentFolder = "Insert Links" Then
                        m_datatable.Rows(m_Row)("LinkFolder") = ""
                    Else
                        m_datatable.Rows(m_Row)("LinkFolder") = m_CurrentFolder
                    End If
                    m_datatable.Rows(m_Row)("LinkText") = txtLinkText.Text
                    m_datatable.Rows(m_Row)("LinkURL") = cboLink.Text
                    m_datatable.Rows(m_Row)("LinkType") = cboType.Text
                    m_datatable.Rows(m_Row)("ImageFilename") = txtImage.Text
                    m_datatable.Rows(m_Row)("ImageAltText") = txtAltImage.Text
                    m_datatable.Rows(m_Row)("LinkName") = txtInsertName.Text
            End Select

            bolLinkChanges = True
            Save_Record = True
            Exit Function
        Catch ex As Exception
            ' Any exception is reported and counted as a failed save, so every caller leaves the
            ' form open.
            handleError(ex, "frmEdit", "Save_Record", "")
            Save_Record = False
        End Try
    End Function

    ''' <summary>
    ''' The address combo is filled with the distinct URLs of active Web Links rows. Web Links is
    ''' stored under its literal folder name, unlike Insert Links.
    ''' </summary>
    Private Sub cboLink_Populate()
        cboLink.Items.Clear()
        If m_datatable Is Nothing Then Exit Sub

        Dim dv As New DataView(m_datatable)
        dv.RowFilter = "Status = 'A' and LinkFolder = 'Web Links'"
        Dim dt1 As DataTable
        Dim dr As Object
        dt1 = dv.ToTable(True, "LinkURL")

        ' Use datatable for more speed
        For Each dr In dt1.Rows
            cboLink.Items.Add(dr("LinkURL").ToString)
        Next
        dt1 = Nothing
        dv = Nothing
    End Sub

    Private Sub frmLinkMtce_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        labFolder.Text = m_CurrentFolder

        ' This runs before the mode switch, so an edited address set below stays in the combo's
        ' text box.
        Call cboLink_Populate()

        Select Case m_CurrentMode
            Case "NEW"
                Me.Text = "Link: New"
                If m_CurrentFolder = "Ignore Links" Then
                    labHdg.Text = "Add Link to Ignore"
                Else
                    labHdg.Text = "Add Link to Insert"
                End If
                ' Set Link TYpe = Text
                cboType.Text = "Text"
            Case Else  ' == Edit
                Me.Text = "Link: Edit"
                labHdg.Text = "Link:  Edit"
                ' Initialize the Object's values
                txtLinkText.Text = m_CurrentText
                cboLink.Text = m_CurrentURL
                txtImage.Text = m_CurrentImage
                txtAltImage.Text = m_CurrentAltImg
                txtInsertName.Text = m_CurrentName
                ' Set Link TYpe based on content of Image field, if it has something then it is an image

                If txtImage.Text = "" Then
                    cboType.Text = "Text"
                Else
                    cboType.Text = "Image"
                End If
                ' Trimmed here to match the trimmed value Save_Record compares against.
                sav_Link = Trim(cboLink.Text)
                sav_Group = m_CurrentFolder
        End Select


    End Sub

    Private Sub cboLink_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLink.Enter
        ' Select the entire field when enter
        sender.SelectAll()
    End Sub
    Private Sub txtLinkText_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLinkText.Enter
        ' Select the entire field when enter
        sender.SelectAll()
    End Sub
    Private Sub btnAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddress.Click


        With OpenFileDialog1
            .InitialDirectory = "C"
            .Filter = "All Files (*.*)|*.*"
            .Title = "Please select an Image file"
            .RestoreDirectory = False

            ' Call the ShowDialog method to show the dialog box.
            If .ShowDialog() = DialogResult.OK Then
                ' File has been selected

                txtImage.Text = .FileName
            End If
        End With
    End Sub

    Private Sub btnSaveClose_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveClose.Click
        ' Save and close the Form
        If Save_Record() = False Then
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub btnSaveNew_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveNew.Click

        ' Save this record and Set fields blank for the next 
        If Save_Record() = False Then
            Exit Sub
        End If
        ' Blank fields
        txtInsertName.Text = ""
        txtImage.Text = ""
        txtAltImage.Text = ""
        cboLink.Text = ""
        txtLinkText.Text = ""
        txtLinkText.Focus()

        ' Switching to "NEW" makes the next save append a row instead of overwriting the row just
        ' edited.
        m_CurrentMode = "NEW"
        Me.Text = "Link: New"
        If m_CurrentFolder = "Ignore Links" Then
            labHdg.Text = "Add Link to Ignore"
        Else
            labHdg.Text = "Add Link to Insert"
        End If
    End Sub

    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        ' Text links show the display-text panel. Image links show the alt-text and location
        ' panels. The address panel is visible in both cases.
        If cboType.Text = "Text" Then
            GroupBox1.Text = "Hyperlink: "
            panHText.Visible = True
            panWebURL.Visible = True
            panAltText.Visible = False
            panImageLocn.Visible = False
        Else
            GroupBox1.Text = "Image: "

            panHText.Visible = False
            panWebURL.Visible = True
            panAltText.Visible = True
            panImageLocn.Visible = True

        End If
        ' Set options for the Ignore Link Folder
        If m_CurrentFolder = "Ignore Links" Then
            panHText.Visible = False
            panAltText.Visible = False
        End If
    End Sub

    Private Sub Text_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtImage.KeyDown, txtLinkText.KeyDown, txtInsertName.KeyDown, txtAltImage.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops Enter from reaching the control. A failed save leaves the
            ' form open for correction.
            e.SuppressKeyPress = True
            If Save_Record() = False Then
                Exit Sub
            End If

            ' Save  Form and Close if Enter Keydown
            Me.Close()
        End If
    End Sub
    Private Sub Cbo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboLink.KeyDown, cboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' This works the same as Text_KeyDown, here for the two combos.
            e.SuppressKeyPress = True
            If Save_Record() = False Then
                Exit Sub
            End If

            ' Save  Form and Close if Enter Keydown
            Me.Close()
        End If
    End Sub

    Private Sub frmLinkMtce_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Gradient Background
        With Me
            ' The rectangle covers the form's full outer size, and the brush is disposed after
            ' every paint.
            Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
            Dim GBrush As New Drawing2D.LinearGradientBrush( _
                rect, Color.FromArgb(50, 50, 50), Color.FromArgb(220, 220, 220), _
                LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(GBrush, rect)
            GBrush.Dispose()
        End With
    End Sub

    Private Function Valid_Link(ByVal slink As String) As Boolean
        ' Force Address to be correct due to so many incorrect formats

        If Not (System.Text.RegularExpressions.Regex.IsMatch(slink, "^" & gUserPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)) Then

            Return False

        Else

            Return True
        End If

    End Function
End Class

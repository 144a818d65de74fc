' Supplies Outlook's ribbon markup and answers its callbacks for the compose tab and the
' main-window tab. GetCustomUI picks embedded markup by ribbon ID. Office then calls Ribbon_Load,
' and the IRibbonUI it passes is kept so that later clicks can invalidate controls and make Office
' ask their getPressed, getImage or getContent callbacks again. The Insert Links dynamic menu is
' rebuilt from the shared m_listmenu list. Each generated button carries a tag that
' InsertLink_Click and btnInsertLink_getImage decode back into a list index or folder. The two
' tracking toggles keep their state per compose window through its OutlookInspector, fall back to
' global defaults, and use ThisAddIn flags in the main window.
Imports Microsoft.Office
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Core
Imports System.Diagnostics

''' <summary>
''' ComVisible lets Office reach the class through COM and invoke the callbacks named in the markup
''' by name. Each public callback's name and signature must therefore match the onAction, getImage
''' and other attributes in the XML.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class Ribbon2
    Implements Microsoft.Office.Core.IRibbonExtensibility

    ''' <summary>
    ''' Set only in Ribbon_Load. Every InvalidateControl call below relies on Office having already
    ''' run that onLoad callback.
    ''' </summary>
    Private ribbon As Microsoft.Office.Core.IRibbonUI
    ''' <summary>
    ''' A single double-quote character, which LinkHTML uses to wrap attribute values.
    ''' </summary>
    Const quote As String = """"

    Public Sub New()
    End Sub

#Region "IRibbonExtensibility Members"

    ''' <summary>
    ''' Office calls this once per ribbon type. Compose windows and inline-response windows share
    ''' one markup resource, and the main window gets another. Any other ID gets an empty string, so
    ''' no custom UI is added there. If the named resource is not found, GetResourceText yields
    ''' Nothing.
    ''' </summary>
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        Dim ribbonXml As String = String.Empty

        Select Case ribbonID
            Case "Microsoft.Outlook.Mail.Compose", "Microsoft.Outlook.Response.Compose"
                ribbonXml = GetResourceText("Landenix.Ribbon1.xml")
            Case "Microsoft.Outlook.Explorer"
                ribbonXml = GetResourceText("Landenix.Ribbon2.xml")
            Case Else
                ribbonXml = String.Empty
        End Select

        Return ribbonXml
    End Function

#End Region

#Region "Ribbon Callbacks"

    ''' <summary>
    ''' Keeps the handle both here and on ThisAddIn, so code outside this class can also invalidate
    ''' controls.
    ''' </summary>
    Public Sub Ribbon_Load(ByVal ribbonUI As Microsoft.Office.Core.IRibbonUI)
        ribbon = ribbonUI
        ThisAddIn.curr_Ribbon = ribbonUI
    End Sub

    Public Sub btnAbout_Click(control As Microsoft.Office.Core.IRibbonControl)
        ' Modal, so the click returns only after the dialog closes.
        Dim objform As New frmAbout
        objform.ShowDialog()
    End Sub

    Public Sub btnFeedback_Click(control As Microsoft.Office.Core.IRibbonControl)
        Try
            'prepare the message for our support email
            Dim message As MailItem = Globals.ThisAddIn.Application.CreateItem(OlItemType.olMailItem)
            With message
                .Subject = "Feedback"
                .To = gFeedbackSite
                .BodyFormat = OlBodyFormat.olFormatHTML
                ' The body is the HTML diagnostics report, which is why the HTML body format is
                ' set just before it.
                .HTMLBody = uGetDiagnostics()
                .Importance = OlImportance.olImportanceNormal
                ' Display(False) opens the draft non-modally for the user to edit and send;
                ' nothing is sent automatically.
                .Display(False)
            End With
        Catch ex As System.Exception
            'tip://Log all errors to the diary and display a user-message about the error
            handleError(ex, "Ribbon2", "btnFeedback_Click", "")
        End Try
    End Sub

    Public Sub btnHelp_Click(control As Microsoft.Office.Core.IRibbonControl)
        Try
            'help
            Process.Start(gHelpSite)
        Catch ex As System.Exception
            'tip://Log all errors to the diary and display a user-message about the error
            handleError(ex, "Ribbon2", "btnHelp_Click", "")
        End Try
    End Sub

    ''' <summary>
    ''' Also reached from InsertLink_Click through the "LM" tag. After the Link Manager returns,
    ''' bolRefresh causes MenuLinks to be invalidated, so Office calls MenuLinks_GetContent again
    ''' and the menu shows the changed links. The flag is then cleared so that later opens without
    ''' changes don't force a rebuild.
    ''' </summary>
    Public Sub btnLinkManager_Click(control As Microsoft.Office.Core.IRibbonControl)
        Open_Link_Manager()
        If bolRefresh = True Then
            'refresh the ribbon
            ribbon.InvalidateControl("MenuLinks")
            bolRefresh = False
        End If

    End Sub

    Public Function btnLinkManager_getImage(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Return (New System.Drawing.Bitmap(My.Resources.lnkmanager_32))
    End Function

    Public Sub btnMyAccount_Click(control As Microsoft.Office.Core.IRibbonControl)
        Try
            'my account
            Process.Start("https://www.account-portal.example/member")
        Catch ex As System.Exception
            'tip://Log all errors to the diary and display a user-message about the error
            handleError(ex, "Ribbon2", "btnMyAccount_Click", "")
        End Try
    End Sub

    Public Function btnMyAccount_getImage(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Return (New System.Drawing.Bitmap(My.Resources.btlogo_32))
    End Function

    Public Function btnMyAccount_getImage16(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Return (New System.Drawing.Bitmap(My.Resources.btlogo_16))
    End Function


    Public Sub btnSettings_Click(control As Microsoft.Office.Core.IRibbonControl)
        Dim objform As New frmSettings
        objform.ShowDialog()
    End Sub

    Public Function btnSettings_getImage(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Return (New System.Drawing.Bitmap(My.Resources.options_16))
    End Function

    ''' <summary>
    ''' Chooses a button icon from the link's type and tracking flag. Image links get the image icon
    ''' and every other type gets the text icon, each with a variant for when tracklink is not
    ''' "True". The tag is decoded as in InsertLink_Click, so tag "LNK~3~" reads m_listmenu(2).
    ''' </summary>
    Public Function btnInsertLink_getImage(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Dim link_num As Integer
        Dim link_type As String
        Dim track_link As String

        ' Padding with tildes guarantees that arParts(1) exists even for a short tag; for "LNK~3~"
        ' the parts are "LNK", "3", then empties.
        Dim arParts = Split(control.Tag & ("~~~~~~~~"), "~")
        ' Option Strict Off lets the string convert implicitly to Integer; an empty or non-numeric
        ' part throws an InvalidCastException here.
        link_num = arParts(1).ToString
        link_type = m_listmenu((link_num - 1)).linktype.ToString
        track_link = m_listmenu((link_num - 1)).tracklink.ToString

        Select Case link_type
            Case "Image"
                ' Compared as text; a Boolean True converts to "True", and any other value selects
                ' the untracked icon.
                If track_link = "True" Then
                    Return (New System.Drawing.Bitmap(My.Resources.image_16))
                Else
                    Return (New System.Drawing.Bitmap(My.Resources.imagex_16))
                End If
            Case Else
                If track_link = "True" Then
                    Return (New System.Drawing.Bitmap(My.Resources.text_16))
                Else
                    Return (New System.Drawing.Bitmap(My.Resources.textx_16))
                End If
        End Select

    End Function

    ''' <summary>
    ''' onAction of every Insert Links entry, by its tag: "LM" opens the Link Manager, "LNK~n~" inserts m_listmenu(n - 1)
    ''' and "ALL~folder" every link of that folder into the message of the window that the menu belongs to.
    ''' </summary>
    Public Sub InsertLink_Click(control As Microsoft.Office.Core.IRibbonControl)
        Try
            ' Tags come from MenuLinks_GetContent: "LM~~~~", "LNK~n~" with n counted from 1, or
            ' "ALL~" followed by the folder. Folder menus tagged "GROUP" have no onAction and
            ' never arrive here.
            Dim arParts = Split(control.Tag & ("~~~~~~~~"), "~")
            Select Case arParts(0)
                Case "LM"
                    btnLinkManager_Click(control)
                Case "LNK"
                    ' Subtracts 1 because n counts from 1 in the generated tags; for "LNK~1~" the
                    ' first list entry is inserted.
                    InsertHTML(control.Context, LinkHTML(m_listmenu(CInt(arParts(1)) - 1)))
                Case "ALL"
                    ' Mid is 1-based, so starting at 5 skips the four characters "ALL~"; tag
                    ' "ALL~Sales" gives "Sales".
                    Dim linkfolder As String = Mid(control.Tag, 5)
                    ' The folder's links are joined with <br> in list order into one HTML block
                    ' and inserted in a single InsertHTML call. A folder with no matching links
                    ' inserts an empty string.
                    InsertHTML(control.Context, String.Join("<br>", m_listmenu.FindAll(Function(x As lstOptions) x.linkfolder = linkfolder).Select(Function(x) LinkHTML(x))))
            End Select
        Catch ex As System.Exception
            handleError(ex, "Ribbon2", "InsertLink_Click", "")
        End Try
    End Sub

    Public Function Menu1_getImage(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Dim img As Bitmap
        img = (New System.Drawing.Bitmap(My.Resources.options_32))
        img.MakeTransparent()
        Return img
    End Function

    Public Function Menu2_getImage16(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Dim img As Bitmap
        img = (New System.Drawing.Bitmap(My.Resources.options_16))
        img.MakeTransparent()
        Return img
    End Function

    Public Function MenuFolder_getImage(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Return (New System.Drawing.Bitmap(My.Resources.folder_light_16))
    End Function

    ''' <summary>
    ''' Builds the dynamic menu XML each time Office asks, which happens on first open and after
    ''' MenuLinks is invalidated. Top-level links become buttons. Each run of consecutive links that
    ''' share a folder becomes a submenu headed by an "All Links" button. uid_count keeps ids
    ''' distinct across buttons and headers, while link_count stays the 1-based position in
    ''' m_listmenu that LNK tags carry.
    ''' </summary>
    Public Function MenuLinks_GetContent(control As IRibbonControl) As Object
        Dim link_text As String
        Dim last_folder As String = ""
        Dim link_type As String
        Dim linkfolder As String
        Dim link_count As Integer = 1
        Dim uid_count As Integer = 1
        Dim folder_open As Boolean = False
        Dim action As String
        Dim screenTip As String
        Dim sb As New System.Text.StringBuilder("<menu xmlns=""http://schemas.microsoft.com/office/2006/01/customui"" itemSize=""normal"" >")
        Dim supertip As String
        Dim templatefolder As String

        'load user links if needed
        If gUserLinksLoaded = False Then
            ' Loaded on the first build only; the flag stops reloading on later rebuilds.
            Load_User_Links()
            gUserLinksLoaded = True
        End If

        Try
            ' With no links, the menu is a single button whose "LM" tag makes InsertLink_Click
            ' open the Link Manager.
            If m_listmenu.Count = 0 Then
                sb.Append("<button id=""btnAddLinks"" label=""Add links in Link Manager"" screentip=""Add links in Link Manager"" onAction=""InsertLink_Click"" imageMso=""FileLinksToFiles"" tag=""LM~~~~"" />")
                sb.Append("</menu>")
                Return sb.ToString
            Else
                'process the links
                For Each link As lstOptions In m_listmenu
                    ' Example with link A (no folder), then B and C in folder F. A becomes
                    ' btnAddLinks1 tagged LNK~1~. F opens btnMenuFolder2 with All Links as
                    ' btnAddLinks2. B becomes btnAddLinks3 tagged LNK~2~, and C becomes
                    ' btnAddLinks4 tagged LNK~3~.
                    linkfolder = link.linkfolder
                    If linkfolder = "" Then
                        ' The name is XML-encoded for the attribute. Before that, " & " is doubled
                        ' to " && " so the ribbon shows a literal ampersand instead of reading it
                        ' as an accelerator marker.
                        link_text = uEncodeXML(Replace(link.Name.ToString, " & ", " && "))
                        action = "LNK~" & link_count.ToString & "~"

                        'default for messages
                        link_type = link.linktype
                        Select Case link_type
                            Case "Image"
                                screenTip = "Insert Image"
                                templatefolder = "PictureInsertFromFilePowerPoint"
                            Case "Attachment"
                                screenTip = "Insert Attachment"
                                templatefolder = "AppointmentAttachment"
                            Case Else
                                screenTip = "Insert Link"
                                templatefolder = "HyperlinkInsert"
                        End Select

                        'close any open folder
                        If folder_open = True Then
                            ' A top-level link ends any open folder submenu, so it appears on the
                            ' outer menu again.
                            sb.Append("</menu>")
                            folder_open = False
                        End If

                        'add a link
                        sb.Append("<button id=""btnAddLinks" & uid_count.ToString & """ label=""" & link_text & """ screentip=""" & screenTip & """ onAction=""InsertLink_Click"" tag=""" & action & """ getImage=""btnInsertLink_getImage"" />")
                    Else
                        'linkfolder is not blank
                        If last_folder <> link.linkfolder Then
                            'folder header
                            'insert a folder
                            If folder_open = True Then
                                'close previous folder
                                sb.Append("</menu>")
                            End If
                            'open new folder
                            folder_open = True
                            'insert a folder
                            link_text = uEncodeXML(Replace(link.linkfolder, " & ", " && "))
                            action = "GROUP"
                            ' The header and the All Links button share one uid_count number under
                            ' different id prefixes. The extra increment below keeps the next
                            ' link's button id from matching the All Links id.
                            sb.Append("<menu id=""btnMenuFolder" & uid_count.ToString & """ label=""" & link_text & """ getImage=""MenuFolder_getImage"" tag=""" & action & """>")

                            'insert default "All Links" item
                            link_text = "All Links"
                            ' The folder name is XML-encoded only for the attribute. The XML
                            ' parser hands back the decoded tag, which InsertLink_Click compares
                            ' with the raw linkfolder.
                            action = "ALL~" & uEncodeXML(link.linkfolder)
                            screenTip = "Insert all Links for folder"
                            sb.Append("<button id=""btnAddLinks" & uid_count.ToString & """ label=""" & link_text & """ screentip=""" & screenTip & """ onAction=""InsertLink_Click"" tag=""" & action & """ />")
                            uid_count = uid_count + 1

                            'save last_folder for comparison to next link
                            last_folder = link.linkfolder
                        End If

                        'insert a link
                        link_text = uEncodeXML(Replace(link.Name.ToString, " & ", " && "))
                        action = "LNK~" & link_count.ToString & "~"

                        'default for messages
                        link_type = link.linktype
                        Select Case link_type
                            Case "Image"
                                supertip = "Insert Image into this message."
                                templatefolder = "PictureInsertFromFilePowerPoint"
                            Case "Attachment"
                                supertip = ""
                                templatefolder = "AppointmentAttachment"
                            Case Else
                                supertip = ""
                                templatefolder = "HyperlinkInsert"
                        End Select

                        'add the link
                        If folder_open = True Then
                            sb.Append("<button id=""btnAddLinks" & uid_count.ToString & """ label=""" & link_text & """" & uIgnoreBlank(supertip, "", " supertip=""" & supertip & """") & " onAction=""InsertLink_Click"" tag=""" & action & """ getImage=""btnInsertLink_getImage"" />")
                        End If
                    End If
                    'increment counter
                    link_count += 1
                    ' Both counters advance for every link, in a folder or not, which keeps
                    ' link_count aligned with the list position.
                    uid_count = uid_count + 1
                Next
            End If

        Catch ex As System.Exception
            'tip://Log all errors to the diary and display a user-message about the error
            handleError(ex, "Ribbon2", "MenuLinks_GetContent", "")
        End Try

        'close last folder if needed
        If folder_open = True Then sb.Append("</menu>")
        ' Closing tags are appended even after a caught exception, so Office receives a closed
        ' menu holding whatever was built up to that point.
        sb.Append("</menu>")

        Return sb.ToString
    End Function

    Public Function MenuLinks_getImage(control As Microsoft.Office.Core.IRibbonControl) As System.Drawing.Bitmap
        Return (New System.Drawing.Bitmap(My.Resources.insertlnk_16))
    End Function

    ''' <summary>
    ''' A compose window shows the state of its own OutlookInspector. When the context has none, as
    ''' in the main window, or when the lookup throws, the global gTrackON default decides.
    ''' </summary>
    Public Function ToggleButton1_getImage(control As IRibbonControl) As System.Drawing.Bitmap
        Dim img As Bitmap
        Try
            Dim displayedInspector As OutlookInspector = ThisAddIn.FindOutlookInspector(control.Context)
            If displayedInspector IsNot Nothing Then
                If displayedInspector.ToggleButton Then
                    img = New Bitmap(My.Resources.track_on_32)
                Else
                    img = New Bitmap(My.Resources.track_32)
                End If
            Else
                If gTrackON = True Then
                    img = New Bitmap(My.Resources.track_on_32)
                Else
                    img = New Bitmap(My.Resources.track_32)
                End If
            End If

        Catch ex As System.Exception
            If gTrackON = True Then
                img = New Bitmap(My.Resources.track_on_32)
            Else
                img = New Bitmap(My.Resources.track_32)
            End If
        End Try
        Return img
    End Function

    ''' <summary>
    ''' Follows the same per-window rule as the image, so the pressed state and the icon agree.
    ''' </summary>
    Public Function ToggleButton1_getPressed(control As IRibbonControl) As Boolean
        Try
            Dim displayedInspector As OutlookInspector = ThisAddIn.FindOutlookInspector(control.Context)
            If displayedInspector IsNot Nothing Then
                Return displayedInspector.ToggleButton
            Else
                Return gTrackON
            End If
        Catch ex As System.Exception
            Return gTrackON
        End Try
    End Function

    ''' <summary>
    ''' Only a window with a found OutlookInspector keeps the new state; elsewhere the click changes
    ''' nothing and errors are swallowed. Invalidating makes Office ask getPressed and getImage
    ''' again, which shows the new icon.
    ''' </summary>
    Public Sub ToggleButton1_Click(control As IRibbonControl, isPressed As Boolean)
        Try
            Dim displayedInspector As OutlookInspector = _
                ThisAddIn.FindOutlookInspector(control.Context)
            If displayedInspector IsNot Nothing Then
                displayedInspector.ToggleButton = isPressed
                ribbon.InvalidateControl("ToggleButton1")
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ToggleButton1_getImage for the second toggle, using ToggleButton2 and gCrmON, and
    ''' also makes the icon transparent.
    ''' </summary>
    Public Function ToggleButton2_getImage(control As IRibbonControl) As System.Drawing.Bitmap
        Dim img As Bitmap
        Try
            Dim displayedInspector As OutlookInspector = ThisAddIn.FindOutlookInspector(control.Context)
            If displayedInspector IsNot Nothing Then
                If displayedInspector.ToggleButton2 Then
                    img = New Bitmap(My.Resources.crm_on_32)
                Else
                    img = New Bitmap(My.Resources.crm_32)
                End If
            Else
                If gCrmON = True Then
                    img = New Bitmap(My.Resources.crm_on_32)
                Else
                    img = New Bitmap(My.Resources.crm_32)
                End If
            End If
            img.MakeTransparent()
            Return img
        Catch ex As System.Exception
            If gCrmON = True Then
                img = New Bitmap(My.Resources.crm_on_32)
            Else
                img = New Bitmap(My.Resources.crm_32)
            End If
            img.MakeTransparent()
            Return img
        End Try
    End Function

    Public Function ToggleButton2_getPressed(control As IRibbonControl) As Boolean
        Try
            Dim displayedInspector As OutlookInspector = _
                ThisAddIn.FindOutlookInspector(control.Context)
            If displayedInspector IsNot Nothing Then
                Return displayedInspector.ToggleButton2
            Else
                Return gCrmON
            End If
        Catch ex As System.Exception
            Return gCrmON
        End Try
    End Function

    ''' <summary>
    ''' The button stays hidden unless gCrmOption is set; Office evaluates getVisible when the
    ''' control loads or is invalidated.
    ''' </summary>
    Public Function ToggleButton2_getVisible(control As IRibbonControl) As Boolean
        Return gCrmOption
    End Function

    ''' <summary>
    ''' Same rules as ToggleButton1_Click, applied to ToggleButton2.
    ''' </summary>
    Public Sub ToggleButton2_Click(control As IRibbonControl, isPressed As Boolean)
        Try
            Dim displayedInspector As OutlookInspector = _
                ThisAddIn.FindOutlookInspector(control.Context)
            If displayedInspector IsNot Nothing Then
                displayedInspector.ToggleButton2 = isPressed
                ribbon.InvalidateControl("ToggleButton2")
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    'Is address track on called from the open explorer context?
    Public Function ToggleButton1Inline_getPressed(control As IRibbonControl) As Boolean
        ' In the main window, the toggle reflects the add-in-wide bolIMTrack flag rather than any
        ' per-window state.
        Try
            Return ThisAddIn.bolIMTrack
        Catch ex As System.Exception
            Return gTrackON
        End Try
    End Function

    Public Sub ToggleButton1Inline_Click(control As IRibbonControl, isPressed As Boolean)
        Try
            ' The flag changes only when the click comes from an Explorer, the main window hosting
            ' inline responses.
            If TypeOf (control.Context) Is Explorer Then
                ThisAddIn.bolIMTrack = isPressed
                ribbon.InvalidateControl("ToggleButton1Inline")
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    Public Function ToggleButton1Inline_getImage(control As IRibbonControl) As System.Drawing.Bitmap
        Dim img As Bitmap
        Try
            'IMTrack ON selected in explorer
            If ThisAddIn.bolIMTrack = True Then
                img = New Bitmap(My.Resources.track_on_32)
            Else
                img = New Bitmap(My.Resources.track_32)
            End If
        Catch ex As System.Exception
            If ThisAddIn.bolIMTrack = True Then
                img = New Bitmap(My.Resources.track_on_32)
            Else
                img = New Bitmap(My.Resources.track_32)
            End If
        End Try
        Return img
    End Function

    ''' <summary>
    ''' Counterparts of the inline tracking toggle, driven by the bolIMCRM flag and, for visibility,
    ''' by gCrmOption.
    ''' </summary>
    Public Function ToggleButton2Inline_getPressed(control As IRibbonControl) As Boolean
        Try
            Return ThisAddIn.bolIMCRM
        Catch ex As System.Exception
            Return gCrmON
        End Try
    End Function

    Public Sub ToggleButton2Inline_Click(control As IRibbonControl, isPressed As Boolean)
        Try
            If TypeOf (control.Context) Is Explorer Then
                ThisAddIn.bolIMCRM = isPressed
                ribbon.InvalidateControl("ToggleButton2Inline")
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    Public Function ToggleButton2Inline_getImage(control As IRibbonControl) As System.Drawing.Bitmap
        Dim img As Bitmap
        Try
            If ThisAddIn.bolIMCRM = True Then
                img = New Bitmap(My.Resources.crm_on_32)
            Else
                img = New Bitmap(My.Resources.crm_32)
            End If
        Catch ex As System.Exception
            If ThisAddIn.bolIMCRM = True Then
                img = New Bitmap(My.Resources.crm_on_32)
            Else
                img = New Bitmap(My.Resources.crm_32)
            End If
        End Try
        Return img
    End Function

    Public Function ToggleButton2Inline_getVisible(control As IRibbonControl) As Boolean
        Return gCrmOption
    End Function

#End Region

#Region "Supporting Functions"

    ''' <summary>
    ''' A Text link as its text linked to its address, an Image link as its image linked to its address.
    ''' </summary>
    Private Function LinkHTML(link As lstOptions) As String
        ' Any type other than "Image", including Attachment, is rendered as a text link.
        If link.linktype = "Image" Then
            Return "<a href=" & quote & link.weburl & quote & "><img src=" & quote & link.imagefileName & quote & " alt=" & quote & System.Web.HttpUtility.HtmlEncode(link.imagealttext) & quote & "></a>"
        End If
        Return "<a href=" & quote & link.weburl & quote & ">" & System.Web.HttpUtility.HtmlEncode(link.linktext) & "</a>"
    End Function

    ''' <summary>
    ''' Inserts before the closing body tag of the window's message: a compose window's item or the main window's
    ''' inline response.
    ''' </summary>
    Private Sub InsertHTML(context As Object, html As String)
        ' A context that is neither an Inspector nor an Explorer makes DirectCast throw, and the
        ' calling callback's handler catches it.
        Dim item As MailItem
        If TypeOf context Is Inspector Then
            item = DirectCast(context, Inspector).CurrentItem
        Else
            item = DirectCast(context, Explorer).ActiveInlineResponse
        End If
        ' ActiveInlineResponse is Nothing when the main window has no reply open, and then nothing
        ' is inserted.
        If item Is Nothing Then Exit Sub
        ' Example: for "<html><body>Hi</body></html>", pos is the index of "</body>", so the links
        ' land right after "Hi". A body without that tag gets them appended at its end.
        Dim pos As Integer = item.HTMLBody.LastIndexOf("</body>", StringComparison.OrdinalIgnoreCase)
        If pos < 0 Then pos = item.HTMLBody.Length
        item.HTMLBody = item.HTMLBody.Insert(pos, html)
    End Sub

    ''' <summary>
    ''' Matches manifest resource names ignoring case and returns Nothing when none matches.
    ''' </summary>
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            If String.Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                Using resourceReader As IO.StreamReader = New IO.StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd
                    End If
                End Using
            End If
        Next
        Return Nothing
    End Function

#End Region

End Class

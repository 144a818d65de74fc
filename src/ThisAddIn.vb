' Hooks into Outlook's sending of mail. At startup it loads the saved settings into globals and
' begins watching compose windows and inline replies. On each send, ItemSend decides from the
' per-window toggles whether to track links and copy to CRM. AssignID then splits the HTML body
' into the part before `<body`, a searched part and any quoted tail, and collects the matching
' links. It filters them by the user lists and sends them as JSON with the sender details through
' Send_WebRequest. The reply gives one ID per tracked link, CRM blind-copy addresses, a possibly
' new site base and a pixel address, and the rewritten body is written back. AssignID returns 0, 1
' or 2, which ItemSend turns into letting the send go or cancelling it.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Office = Microsoft.Office.Core
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.IO
Imports System.Web
Imports System.Windows.Forms


<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 Global.System.Security.Permissions.PermissionSetAttribute(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public NotInheritable Class ThisAddIn
    Inherits Global.Microsoft.Office.Tools.Outlook.OutlookAddInBase


    ''' <summary>
    ''' Gate read by Inspectors_NewInspector. While it is False, the next new inspector is passed
    ''' over and the flag is set to True. It starts False, and ItemSend sets it False on entry and
    ''' back to True only when its window lookup finishes without throwing.
    ''' </summary>
    Dim bolWrap As Boolean
    ''' <summary>
    ''' A single double-quote character, used to build the `href="..."` search strings in AssignID.
    ''' </summary>
    Dim quote As String = Chr(34)
    Private my_Explorer As Microsoft.Office.Interop.Outlook.Explorer = Nothing
    Private my_Explorers As Outlook.Explorers = Nothing

    ' One wrapper per compose window and per inline response; curr_Ribbon is the ribbon that Ribbon_Load hands on.
    Friend Shared my_Windows As List(Of OutlookInspector)
    Friend Shared my_InlineWindows As List(Of OutlookInlineMsg)
    Friend Shared curr_Ribbon As Office.IRibbonUI
    ' The Track and CRM toggles shared by inline responses.
    Friend Shared bolIMTrack As Boolean
    Friend Shared bolIMCRM As Boolean

    ''' <summary>
    ''' Because this field is WithEvents, its assignment in InitializeControls is what attaches any
    ''' Handles clauses for the collection.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
    ''' <summary>
    ''' Assigned in Initialize. Because it is WithEvents, that assignment is what attaches
    ''' Application_ItemSend through its Handles clause.
    ''' </summary>
    Friend WithEvents Application As Outlook.Application

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Outlook.Factory, ByVal serviceProvider As Global.System.IServiceProvider)
        ' The factory is also stored in Globals so that InitializeControls can create the task
        ' pane collection from it.
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub Initialize()
        ' Base setup runs first and the host Application is fetched next, so every later step and
        ' the Startup handler can use it.
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Outlook.Application)(GetType(Outlook.Application), "Application")
        ' Globals.ThisAddIn must be set here, because ItemSend reaches the running application
        ' through it.
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        ' The order matters: cached data first, then controls (which create CustomTaskPanes), then
        ' components and data.
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub FinishInitialization()
        ' OnStartup raises the Startup event, which runs ThisAddIn_Startup.
        Me.OnStartup()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub InitializeDataBindings()
        ' Begin and End bracket the binding step, so both the add-in and its task pane collection
        ' are in initialization mode while data is bound.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeCachedData()
        ' Without a data host there is nothing to restore, so the method returns quietly.
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BindToData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StartCaching(ByVal MemberName As String)
        ' Delegates to the data host, passing this add-in as the object whose member is cached.
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BeginInitialization()
        ' Both objects enter initialization in this order and leave it in reverse order in
        ' EndInitialization.
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeControls()
        ' CustomTaskPanes must exist before BeginInitialization and OnShutdown, which use it
        ' without a null check.
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeComponents()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        ' The task panes are disposed before the base shutdown runs.
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub

#Region "Outlook Events"

    ''' <summary>
    ''' Assigning this WithEvents field in ThisAddIn_Startup is what attaches
    ''' Inspectors_NewInspector.
    ''' </summary>
    Private WithEvents my_Inspectors As Outlook.Inspectors

    ''' <summary>
    ''' Reads the saved settings into the globals, then hooks the compose windows and the main window's inline
    ''' responses.
    ''' </summary>
    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Startup
        ' A failure while reading settings or hooking events is reported through handleError. The
        ' steps after the failing one are skipped, so the wrapper lists may stay unset.
        Try
            gTrackON = My.Settings.Track_Default_ON
            gCrmON = My.Settings.CRM_Default_ON
            gCrmOption = My.Settings.CRM_Option_Enabled
            gRequestTimeout = My.Settings.Request_Timeout
            gVerifyLink = My.Settings.Verify_Links
            gCancelSend = My.Settings.Cancel_Send
            gBypassProxy = My.Settings.Bypass_Proxy
            gTrackLMOnly = My.Settings.Track_LM_Only
            gShowCRMSync = My.Settings.Show_CRM_Sync
            gShowTrackedLinks = My.Settings.Show_Tracked_Links
            ' A slash is appended here, so gRalsarexSite always ends in "/". AssignID adds "/" to
            ' the service's base_url before comparing against it.
            gRalsarexSite = My.Settings.RalsaRex_Site & "/"
            gWebRequestSite = My.Settings.WebRequest_Site
            gFeedbackSite = My.Settings.Feedback_Site
            gHelpSite = My.Settings.Help_Site
            gInsertImage = My.Settings.Insert_Image
            gUserScheme = My.Settings.User_Scheme
            gUserHostName = My.Settings.User_HostName
            ' gUserPattern becomes the second alternative of the link regex in AssignID, matching
            ' links written as bare text.
            gUserPattern = uGetPattern()
            ' A per-user folder under the roaming application data folder, with a trailing
            ' separator so a file name can be appended directly.
            gUserAppPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Landenix") & Path.DirectorySeparatorChar
            gUserLinksFilename = "userlinks.xml"
            gAppVersion = My.Application.Info.Version.ToString
            gOutlookVersion = GetOutlookVersion(Application.Version)
            gTimeZone = TimeZoneInfo.Local.DisplayName

            ' Both lists must exist before any inspector event fires, since FindOutlookInspector
            ' and Wrap_Inspector use them without null checks.
            my_Windows = New List(Of OutlookInspector)
            my_InlineWindows = New List(Of OutlookInlineMsg)
            my_Inspectors = Application.Inspectors
            ' Only the explorer active at startup is hooked. AddHandler through
            ' ExplorerEvents_10_Event is needed because that interface carries the inline response
            ' and close events.
            my_Explorer = Application.ActiveExplorer()
            AddHandler CType(my_Explorer, Outlook.ExplorerEvents_10_Event).InlineResponse, AddressOf WrappedInlineWindow_InlineResponse
            AddHandler CType(my_Explorer, Outlook.ExplorerEvents_10_Event).Close, AddressOf WrappedInlineWindow_Close
        Catch ex As Exception
            handleError(ex, "ThisAddIn", "Startup", "")
        End Try
    End Sub



    Private Sub Application_ItemSend(Item As Object, ByRef Cancel As Boolean) Handles Application.ItemSend
        ' Defaults come from the global toggles, and a matching window's own toggles override them
        ' below.
        Dim bolTrack As Boolean = gTrackON
        Dim bolCRM As Boolean = gCrmON

        ' Meeting requests, tasks and other item types are sent untouched.
        If Not TypeOf (Item) Is Outlook.MailItem Then
            Exit Sub
        End If
        Try
            bolWrap = False

            Dim oExplorer As Outlook.Explorer = Globals.ThisAddIn.Application.ActiveExplorer()
            ' While the main window shows an inline reply, the shared inline toggles apply.
            ' Otherwise the item's compose window is looked up among the wrappers, and an
            ' unwrapped window keeps the global defaults.
            If Not oExplorer Is Nothing AndAlso Not oExplorer.ActiveInlineResponse Is Nothing Then
                ' Inline Response
                bolTrack = bolIMTrack
                bolCRM = bolIMCRM
            Else
                ' Inspector
                Dim window As OutlookInspector = FindOutlookInspector(Item.getinspector)
                If Not window Is Nothing Then
                    bolTrack = window.ToggleButton
                    bolCRM = window.ToggleButton2
                End If
                window = Nothing
            End If

            bolWrap = True
            oExplorer = Nothing
        Catch wtf As Exception
            handleError(wtf, "ThisAddIn", "ItemSend", "")
        End Try

        ' When the CRM option is off, the CRM toggle of every window is ignored.
        If gCrmOption = False Then
            bolCRM = False
        End If
        ' CRM without link tracking needs confirmation, and any answer but Yes cancels the send.
        ' After Yes the handler still exits below, as tracking is off, so AssignID is not called for this message.
        If bolTrack = False And bolCRM = True And gShowCRMSync = True Then   'GR0012
            'Call Dialog asking for permission to sync with CRM
            Dim crmSyncPermission As New dlgCRMSync
            Dim crmSyncDialogResult As Integer
            crmSyncDialogResult = crmSyncPermission.ShowDialog()
            If crmSyncDialogResult = DialogResult.Yes Then
                ' Do Nothing
            ElseIf crmSyncDialogResult = DialogResult.Cancel Then
                Cancel = True
                Return
            Else
                Cancel = True
                Return
            End If

        End If
        ' Everything below is link tracking, so with tracking off the send proceeds with the body
        ' unchanged.
        If bolTrack = False Then Exit Sub
        ' The debug log is cleared so that it holds only this send's steps.
        gDebugLog = ""

        dbg("Log Started. (" & gTimeZone & ")")

        ' The pixel consent check runs once per session, while bolFirstPass is True. A registry
        ' value of -1 or 1 shows the consent dialog, and 0 clears bolFirstPass silently. In the
        ' dialog, Yes or Cancel exits without calling AssignID, so this message goes out
        ' untracked. Any other result cancels the send.
        If gInsertImage = True And bolFirstPass = True Then
            Dim TrackDialogResult As Integer
            Dim iRegValue As Integer
            iRegValue = uGetRegValue_SendPic()
            Select Case iRegValue
                Case -1, 1
                    'Call Dialog asking for permission to send Transparent Pixel
                    Dim opensDialog As New dlgTrackOpens
                    ' bolFirstPass is cleared only when the registry write succeeds, so a failed
                    ' write shows the dialog again on the next send. The label tells the user
                    ' which case happened.
                    If uSetRegValue_SendPic() = True Then
                        bolFirstPass = False
                        opensDialog.labState.Text = "OK"
                    Else
                        opensDialog.labState.Text = "ERR"
                    End If

                    TrackDialogResult = opensDialog.ShowDialog()
                    If TrackDialogResult = DialogResult.Yes Then
                        Exit Sub
                    ElseIf TrackDialogResult = DialogResult.Cancel Then
                        Exit Sub
                    Else
                        'Send was canceled

                        Cancel = True

                        Return
                    End If
                Case 0
                    bolFirstPass = False
            End Select
        End If
        ' For the result of AssignID: 0 lets the send proceed. 1 cancels only when gCancelSend is
        ' set, after a message box. 2 always cancels.
        Dim value As Integer = AssignID(Item, bolCRM)

        If value = 1 And gCancelSend = True Then
            MsgBox("Mail Send Cancelled due to errors, as per User Preference setting.", , "Cancel Send")
            Cancel = True
        ElseIf value = 2 Then

            Cancel = True
        End If



    End Sub

#Region "Control Functions"

    ''' <summary>
    ''' Rewrites the mail's HTML body in place and reports 0, 1 or 2. Until the request is built it
    ''' works on parallel ArrayLists sharing one index: arrUniqueHref holds each new URL, arrUH_link
    ''' its plain link text, arrUH_track "Y" or "N", and arrUH_resolve a note. Every early exit
    ''' drops its local references before returning.
    ''' </summary>
    Private Function AssignID(ByVal item As Object, ByVal bolCRM As Boolean) As Integer '4.0.0.0
        'Returns 0 if the process is successful, 1 on error, 2 if the user cancelled
        Dim arrUniqueHref As New ArrayList
        Dim arrUH_link As New ArrayList
        Dim arrUH_track As New ArrayList
        Dim arrUH_resolve As New ArrayList
        Dim arrUH_textorig As New ArrayList
        Dim iPosFrom As Integer
        Dim myItem As Outlook.MailItem = item
        Dim m_thisrecord As String

        arrUniqueHref.Clear()
        arrUH_link.Clear()
        arrUH_track.Clear()
        arrUH_resolve.Clear()
        arrUH_textorig.Clear()

        ' The user link lists consulted below (m_listbypass, m_listtrack) are loaded once per
        ' session, on the first send that reaches this point.
        If gUserLinksLoaded = False Then
            dbg("Load User Links")
            Load_User_Links()
            gUserLinksLoaded = True
        End If
        Try
            ' The item is saved first so that HTMLBody and the recipient details reflect the
            ' current draft.
            myItem.Save()
            ' With the pixel option on and a plain or rich text body, the user chooses. No returns
            ' 2 and cancels the send; Yes continues with the steps below.
            If gInsertImage = True And myItem.BodyFormat <> Outlook.OlBodyFormat.olFormatHTML Then 'Check to see if formatatted for pixel images
                'GR0006 Added confirmation prompt
                Dim sResponse As Boolean

                'If HTML format is not available.  Image tracking is disabled and prompt user to 
                'continue with the send.  When the pixel is enabled the link wrapper will not change the html message content
                'and will not be properly combined at this point

                sResponse = (MsgBox("Open tracking is not available in Plain or Rich Text mode." & vbNewLine _
                                & vbNewLine & "Okay to continue?", MsgBoxStyle.YesNo, "Ralsarex") = MsgBoxResult.No)
                If sResponse = True Then
                    myItem = Nothing
                    Return 2 'GR0006 No was selected
                End If
                dbg("Body Format: " & myItem.BodyFormat.ToString)
            End If

            ' These globals are cleared before the address lookups fill them; gAccount_Type is
            ' written to the log after the user lookup.
            gSender_SMTPAddress = ""
            gCU_SMTPAddress = ""
            gAccount_Type = ""
            Dim User_SMTPAddress As String = ""

            ' An empty result stops the run with 1, so the send is cancelled only when gCancelSend
            ' is set.
            User_SMTPAddress = GetSMTPAddressRDO(myItem) 'GR0011 handles From Field 'GR0007 handles DLs as From field

            'last minute check to be sure that the sender email address is not empty:
            If User_SMTPAddress = "" Then '

                MsgBox("Recipient missing" & vbNewLine & _
                        "Links not resolved.", , "Ralsarex")
                myItem = Nothing
                Return 1
            End If
            dbg("Recipients resolved.")

            gUserEmailAddress = GetUserEmailAddressRDO(myItem)
            dbg("User Email Address " & gAccount_Type & ": " & gUserEmailAddress)


            'last minute check to be sure that the sender email address is not empty:
            If gUserEmailAddress = "" Or gUserEmailAddress = "ERROR" Then '
                MsgBox("Sender Email Address not available." & vbNewLine _
                & "Links not resolved.", , "Ralsarex")
                myItem = Nothing
                Return 1
            End If
            Dim msgSub As String = ""

            msgSub = myItem.Subject

            ' InStr is 1-based and returns 0 when the text is absent, so iPosAll < 1 means there
            ' is no body tag. The message then shows the full HTML and the method returns 1.
            Dim iPosAll As Integer = InStr(myItem.HTMLBody, "<body", CompareMethod.Text)
            ' The first `>From:</span>` marks where a quoted earlier message starts in replies and
            ' forwards. A value of 0 means there is none.
            iPosFrom = InStr(myItem.HTMLBody, ">From:</span>", CompareMethod.Text)
            If iPosAll < 1 Then
                MsgBox("<body tag does not exist in email" & vbNewLine & vbNewLine & myItem.HTMLBody, , "Ralsarex")
                myItem = Nothing

                Return 1 'Something went wrong with the file.
            End If
            ' With `<body` at 101, strKeep is the first 100 characters, everything before the tag.
            ' It is joined back unchanged when the body is written.
            Dim strKeep As String = myItem.HTMLBody.Substring(0, iPosAll - 1)
            Dim strBody As String
            Dim strTail As String
            ' A header at or before the body tag, including a value of 0 for no header, leaves the
            ' whole body searchable with no tail.
            If iPosFrom <= iPosAll Then
                strBody = myItem.HTMLBody.Substring(iPosAll - 1)
                strTail = ""
            Else
                ' The 13 is the length of ">From:</span>". With "<body" at 101 and the header at
                ' 501 (both 1-based from InStr), strBody takes 413 chars from index 100 and ends
                ' on the header's last ">". strTail starts at index 513. So only the part above
                ' the first quoted From: header is searched for links, and strTail is appended
                ' back before the pixel step.
                strBody = myItem.HTMLBody.Substring(iPosAll - 1, iPosFrom - iPosAll + 13)
                strTail = myItem.HTMLBody.Substring(iPosFrom - 1 + 13)
            End If
            Dim strTempHolder As String
            Dim strAlreadyDone As String = ""
            ' Only the copy in strTempHolder is searched by the regex. strBody itself is not
            ' altered by this replace.
            strTempHolder = Regex.Replace(strBody, "<\/a>/", "</a>\r\n", RegexOptions.IgnoreCase)

            ' Group url captures an href value that starts with gUserScheme followed by two
            ' slashes, or with gUserHostName. Group text captures the anchor's inner HTML. Lazy
            ' quantifiers stop each group at the first closing quote and the first `</a>`. When
            ' the gUserPattern alternative matches instead, url is left empty.
            Dim myRegex As New Regex("(<a\s[^>]*href=""(?<url>((" & gUserScheme & "\/\/)|(" & gUserHostName & ")).*?)"".*?>(?<text>.*?)</a>)|" & gUserPattern, RegexOptions.IgnoreCase)

            Dim matches As MatchCollection = myRegex.Matches(strTempHolder)
            dbg("Matches: " & matches.Count)

            Dim iRalsaRexCount As Integer = 0

            ' For Generating Resolve List of URL Requests List A
            For Each mymatch As Match In matches
                Dim mymatchFORText As String = ""
                Dim mymatchFOR As String = Trim(mymatch.Groups("url").Value)
                ' An empty url group means the gUserPattern branch matched, so the whole trimmed
                ' match serves as both the URL and the link text.
                If mymatchFOR = "" Then
                    mymatchFOR = Trim(mymatch.Value)
                    mymatchFORText = mymatchFOR '
                Else
                    mymatchFORText = Trim(mymatch.Groups("text").Value)

                End If
                ' Links that already contain gRalsarexSite are not registered again. The count
                ' only decides whether the tracked-link dialog below is shown.
                If InStr(1, mymatchFOR, gRalsarexSite, CompareMethod.Text) > 0 Then
                    iRalsaRexCount = iRalsaRexCount + 1
                    Continue For 'a link set which is already a Banantag href typically from SendTo or Forward
                End If
                ' strAlreadyDone holds each accepted URL wrapped in tildes, e.g. "~a~~b~" after a
                ' and b, compared case-insensitively. It doubles as the "any links found" test
                ' below.
                If InStr(strAlreadyDone, mymatchFOR & "~", CompareMethod.Text) > 0 Then
                    Continue For 'already processed this link
                End If

                'only set up a new resolve request item for links we haven't yet resolved
                arrUniqueHref.Add(mymatchFOR)
                strAlreadyDone &= "~" & mymatchFOR & "~"

                'Cleanup embedded html (will be replaced by banantag content.)
                Dim plaintext As String = Regex.Replace(mymatchFORText, "<.*?>", "")  'Remove associated tags from text
                ' Only &lt; and &gt; are decoded, and other entities stay as written in the link
                ' text.
                plaintext = plaintext.Replace("&lt;", "<").Replace("&gt;", ">")
                arrUH_link.Add(plaintext)

                ' Every new link starts untracked with an empty note, and the list checks below
                ' decide which ones become "Y".
                arrUH_track.Add("N")
                arrUH_resolve.Add("")

            Next
            Dim intErrorA As Integer = 0

            ' When the body already holds tracked links and the user asked to be told, Yes
            ' continues. Any other answer returns 2, cancelling the send.
            If iRalsaRexCount > 0 And gShowTrackedLinks = True Then
                Dim linksDialog As New dlgTrackedLink
                Dim TrackedLinksDialogResult As Integer
                TrackedLinksDialogResult = linksDialog.ShowDialog
                If TrackedLinksDialogResult = DialogResult.Yes Then
                    intErrorA = 0
                ElseIf TrackedLinksDialogResult = DialogResult.Cancel Then
                    intErrorA = 2
                Else
                    'Send was canceled
                    intErrorA = 2
                End If
                If intErrorA <> 0 Then
                    myItem = Nothing

                    strKeep = Nothing
                    strBody = Nothing
                    strTail = Nothing
                    Return intErrorA
                End If
            End If

            myRegex = Nothing
            strTempHolder = Nothing

            ' With no new links and no pixel, nothing would change, so the body is left as it is
            ' and 0 lets the send go.
            If strAlreadyDone = "" And gInsertImage = False Then
                'no links to track
                arrUH_link.Clear()
                arrUH_track.Clear()
                arrUH_resolve.Clear()
                arrUniqueHref.Clear()
                myItem = Nothing

                Return 0
            End If

            ' Ralsarex: CR0048 - Exception for UserOption
            If gTrackLMOnly = False Then
                ' In normal mode every link is tracked except one containing an m_listbypass
                ' entry, found by case-insensitive substring. For example, a bypass entry "abc"
                ' excludes any URL containing "ABC"; that link gets the note "(User Option)" and
                ' stays "N". With an empty bypass list, every link is tracked.
                For i As Integer = 0 To arrUniqueHref.Count - 1
                    If m_listbypass.Count > 0 Then

                        m_thisrecord = CStr(arrUniqueHref.Item(i))
                        'Checks to see if there are added links to exclude.
                        Dim pos As Integer = m_listbypass.FindIndex(Function(x As lstOptions) InStr(m_thisrecord, x.weburl, CompareMethod.Text) <> 0)
                        If Not pos = -1 Then
                            arrUH_resolve(i) = "(User Option)"

                        Else
                            arrUH_track(i) = "Y"
                        End If
                    Else
                        'Add to OutlookResolve
                        arrUH_track(i) = "Y"
                    End If

                Next

            Else

                'Checks to see if TRACK ONLY is enabled.  Then we will only add listed links.
                If gTrackLMOnly = True Then
                    'Checks to make sure that there is more than one item to remove.
                    If m_listtrack.Count > 0 Then
                        ' Track-only mode works the other way round. Only links containing an
                        ' m_listtrack entry become "Y", and with an empty list no link is tracked
                        ' at all.
                        For i As Integer = 0 To arrUniqueHref.Count - 1
                            m_thisrecord = CStr(arrUniqueHref.Item(i))
                            'Check to see if the listed item, Is in the TrackedLink List, only if item is found will proceed to resolve link.
                            Dim post As Integer = m_listtrack.FindIndex(Function(x As lstOptions) InStr(m_thisrecord, x.weburl, CompareMethod.Text) <> 0)
                            If Not post = -1 Then
                                arrUH_track(i) = "Y"
                            End If
                        Next
                    End If
                End If
            End If

            Dim strTrackedLinks As String = ""
            Dim resLinks As New List(Of href)
            ' Only links marked "Y" go into the request.
            For i As Integer = 0 To arrUniqueHref.Count - 1
                dbg("Resolve Link = " & arrUH_track(i).ToString & " .. " & arrUniqueHref(i).ToString & " " & arrUH_resolve(i).ToString)
                If arrUH_track(i) = "Y" Then
                    ' One tracked URL per line, for the confirmation box below. If it stays
                    ' empty, no link is tracked.
                    strTrackedLinks = strTrackedLinks & vbNewLine & "     " & arrUniqueHref(i).ToString
                    ' arrUH_textorig keeps only the tracked URLs, in the same order as resLinks.
                    ' The response's hrefID list is paired with it by position further on, so the
                    ' service must return one ID per submitted link in request order. A longer
                    ' hrefID list throws, and AssignID returns 1.
                    arrUH_textorig.Add(arrUniqueHref(i).ToString)
                    ' Each request entry pairs the cleaned link text with its URL.
                    resLinks.Add(New href(arrUH_link(i).ToString, arrUniqueHref(i).ToString))
                End If
            Next
            ' The work lists are emptied here. From this point only arrUH_textorig and resLinks
            ' carry the tracked URLs.
            arrUH_link.Clear()
            arrUH_track.Clear()
            arrUH_resolve.Clear()
            arrUniqueHref.Clear()
            'Afterwards, If no links were added to the web request and pixel image option is not enabled. We will cancel the rest of the process with the web request
            If strTrackedLinks = "" And gInsertImage = False Then
                resLinks = Nothing

                myItem = Nothing

                strKeep = Nothing
                strBody = Nothing
                strTail = Nothing
                Return 0
            End If


            ' Link verification lists the tracked URLs, one per line. Answering No returns 2 and
            ' cancels the send.
            If gVerifyLink = True Then

                'GR0006 Link verification
                If strTrackedLinks <> "" Then

                    Dim sResponse As Boolean

                    sResponse = (MsgBox("The following Links have been identified:" & vbNewLine & _
                                     strTrackedLinks & vbNewLine & _
                                     vbNewLine & "Okay to continue?", MsgBoxStyle.YesNo, "Ralsarex") = MsgBoxResult.No)
                    If sResponse = True Then
                        resLinks = Nothing
                        myItem = Nothing

                        strKeep = Nothing
                        strBody = Nothing
                        strTail = Nothing
                        Return 2
                    End If
                End If
            End If
            'Send request to assign match IDs.
            dbg("New Request")

            ' The request carries the user and sender addresses, the subject, the tracked links,
            ' the add-in and Outlook versions and the CRM choice.
            Dim objWebRequest = New WebRequest_ID(gUserEmailAddress, User_SMTPAddress, _
                                                  msgSub, resLinks, gAppVersion, gOutlookVersion.ToString, bolCRM)
            dbg("Serialize Request")
            Dim strData As String = JSONHelper.Serialize(Of WebRequest_ID)(objWebRequest)
            resLinks = Nothing

            ' A failed serialization returns 1.
            If strData Is Nothing Then
                myItem = Nothing

                strKeep = Nothing
                strBody = Nothing
                strTail = Nothing
                Return 1
            End If
            objWebRequest = Nothing


            Dim strDocument As String
            dbg("Send Request")
            strDocument = Send_WebRequest(strData, "send")

            ' In VB, comparing a String to Nothing with = is also true for an empty string. So an
            ' empty reply returns 1, just as a missing one does.
            If strDocument = Nothing Then

                myItem = Nothing

                strKeep = Nothing
                strBody = Nothing
                strTail = Nothing
                Return 1

            End If

            dbg("Evaluate Response")
            ' A reply that cannot be read as WebResponse_ID returns 1.
            Dim resID As WebResponse_ID = JSONHelper.Deserialize(Of WebResponse_ID)(strDocument)

            If resID Is Nothing Then

                myItem = Nothing

                strKeep = Nothing
                strBody = Nothing
                strTail = Nothing
                Return 1

            End If


            intErrorA = 0
            dbg("Status: " & resID.status)
            ' Status 100 means success. An upgrade level above 0 then shows the service's message,
            ' and the dialog's result is ignored. Any other status shows the message and stops the
            ' run: OK or Cancel returns 1, and any other button returns 2.
            Select Case resID.status
                Case 100 'Success Request
                    'read Results

                    intErrorA = 0
                    If resID.upgrade_level > 0 Then
                        Dim messDialog As New dlgMessage
                        Dim MesDialogResult As Integer
                        messDialog.labMsgStyle.Text = resID.msg
                        messDialog.labCriticalLevel.Text = resID.level
                        messDialog.rtbMessage.Text = resID.verbiage
                        MesDialogResult = messDialog.ShowDialog()
                        messDialog.Dispose()


                    End If

                Case Else
                    Dim messDialog As New dlgMessage
                    Dim MesDialogResult As Integer
                    messDialog.labMsgStyle.Text = resID.msg
                    messDialog.labCriticalLevel.Text = resID.level
                    messDialog.rtbMessage.Text = resID.verbiage
                    MesDialogResult = messDialog.ShowDialog()
                    messDialog.Dispose()


                    If MesDialogResult = DialogResult.OK Then
                        intErrorA = 1
                    ElseIf MesDialogResult = DialogResult.Cancel Then
                        intErrorA = 1
                    Else
                        'Send was canceled
                        intErrorA = 2
                    End If
            End Select

            If Not intErrorA = 0 Then

                myItem = Nothing
                resID = Nothing

                strKeep = Nothing
                strBody = Nothing
                strTail = Nothing
                Return intErrorA
            End If

            'Evaluate Base URL
            If Not (resID.base_url & "/" = gRalsarexSite) Then
                My.Settings.RalsaRex_Site = resID.base_url
                My.Settings.Save()
                gRalsarexSite = resID.base_url & "/"

            End If

            ' CRM addresses from the reply are added only while the CRM option is on. Otherwise
            ' the GoTo skips ahead to the link rewriting.
            If Not resID.crm Is Nothing Then
                If gCrmOption = False Then
                    GoTo Jump_CrmAdd
                End If

                Dim thisRecip As Outlook.Recipient = Nothing
                For i As Integer = 0 To resID.crm.Count - 1
                    dbg("CRM Recipient resolve " & (i + 1).ToString)
                    ' Each CRM address is added as a blind copy and resolved. An unresolved one
                    ' asks the user, and No takes the blind copies added so far off the draft
                    ' and cancels the send with 2.
                    thisRecip = myItem.Recipients.Add(resID.crm(i))
                    thisRecip.Type = Outlook.OlMailRecipientType.olBCC
                    If thisRecip.Resolve() Then
                        dbg("CRM Recipient resolved: " & resID.crm(i).ToString)
                    Else
                        dbg("CRM Recipient NOT resolved: " & resID.crm(i).ToString)
                        If MsgBox("CRM recipient could not be resolved: " & vbNewLine & _
                                    resID.crm(i).ToString & vbNewLine & vbNewLine & "Okay to continue?", _
                                    MsgBoxStyle.YesNo, "Ralsarex") = MsgBoxResult.No Then
                            ' The last i+1 recipients are removed. These are the blind copies this
                            ' loop appended, including the unresolved one.
                            For j As Integer = 0 To i
                                myItem.Recipients.Remove(myItem.Recipients.Count)
                            Next
                            myItem = Nothing
                            resID = Nothing

                            strKeep = Nothing
                            strBody = Nothing
                            strTail = Nothing
                            Return 2
                        End If

                    End If

                Next
            End If
Jump_CrmAdd:

            '-------------------------------------------------------------------------------
            'Obtain pixel address
            If Not resID.hrefID Is Nothing Then

                ' For each returned ID, href attributes equal to the tracked URL, with or without
                ' a trailing slash, are replaced case-insensitively by that ID. Every remaining
                ' bare occurrence of the URL is then examined in turn.
                For i As Integer = 0 To resID.hrefID.Count - 1
                    Dim EID As String
                    Dim Original_Url As String
                    Dim replacementUrl, findUrl As String

                    m_thisrecord = CStr(arrUH_textorig(i))
                    EID = CStr(resID.hrefID(i)) ' Read-out ID corresponding to the given link
                    findUrl = "href=" & quote & m_thisrecord & quote
                    replacementUrl = "href=""" & EID.ToString & """"
                    strBody = Replace(strBody, findUrl, replacementUrl, 1, -1, vbTextCompare)
                    findUrl = "href=" & quote & m_thisrecord & "/" & quote
                    replacementUrl = "href=""" & EID.ToString & """"
                    strBody = Replace(strBody, findUrl, replacementUrl, 1, -1, vbTextCompare)
                    Dim ipos As Integer
                    ' IndexOf here is case-sensitive and 0-based, while the InStr calls below are
                    ' 1-based and return 0 when nothing is found.
                    ipos = strBody.IndexOf(m_thisrecord)
                    Dim strBeforeMatchedString As String

                    While Not ipos = -1
                        strBeforeMatchedString = strBody.Substring(ipos - 1, 1)
                        Dim strAfterMatchedString As String = strBody.Substring(ipos + Len(m_thisrecord), 1)

                        Dim iAlink, iAfterText, iBeforeText As Integer 'GR0009
                        ' iAlink is the next `</a>` after the URL and iAfterText the next `<a `.
                        ' iBeforeText is an ` href=` found starting about seven characters before
                        ' the URL.
                        iAlink = InStr(ipos + m_thisrecord.Length, strBody, "</a>", CompareMethod.Text)
                        iAfterText = InStr(ipos + m_thisrecord.Length, strBody, "<a ", CompareMethod.Text)
                        iBeforeText = InStr(ipos - 7, strBody, " href=", CompareMethod.Text)


                        Dim bolSkip As Boolean

                        ' bolSkip ends up False only when no href sits just before the URL and a
                        ' `</a>` comes before the next `<a ` (or no `<a ` follows). In that case
                        ' the URL lies inside an existing anchor's text and is kept as it is.
                        ' Every other occurrence is a candidate for wrapping.
                        If iBeforeText < ipos And iBeforeText > 0 Then
                            bolSkip = True
                        ElseIf iAlink > iAfterText And iAfterText > 0 Then
                            bolSkip = True
                        ElseIf iAlink = 0 And iAfterText = 0 Then
                            bolSkip = True
                        ElseIf iAlink < iAfterText And iAlink = 0 Then
                            bolSkip = True
                        Else
                            bolSkip = False
                        End If

                        If bolSkip = False Then

                            Original_Url = m_thisrecord  'Original link in text
                        Else
                            ' A candidate is wrapped in a new anchor pointing to the ID only when
                            ' it has ">" or a space before it and "<" or a space after it. For
                            ' example, `<p>URL</p>` is wrapped, while "(URL)" is left alone and
                            ' logged as bypassed.
                            If (strBeforeMatchedString = ">" Or strBeforeMatchedString = " ") And _
                                   (strAfterMatchedString = "<" Or strAfterMatchedString = " ") Then 'if the original link is written in clear text in the mail text and not integrated yet to a href tag
                                Original_Url = "<a href=""" & EID.ToString & """>" & m_thisrecord & "</a>"
                                strBody = strBody.Substring(0, ipos) & Original_Url & strBody.Substring(ipos + Len(m_thisrecord))
                                dbg("Replace: " & m_thisrecord)
                            Else
                                Original_Url = m_thisrecord
                                dbg("Bypass (" & strBeforeMatchedString & strAfterMatchedString & "): " & m_thisrecord)
                            End If
                        End If
                        ' The search resumes near the end of Original_Url. For a 20-character URL
                        ' left alone, it moves 19 characters on. For a wrapped one, it jumps to
                        ' the last character of the new anchor, so the URL copy inside it is not
                        ' found again.
                        ipos = strBody.IndexOf(m_thisrecord, ipos + Len(Original_Url) - 1)
                    End While

                Next
            End If
            dbg("Image")
            ' The quoted tail is joined back only now, so links in it keep their original targets,
            ' though the pixel clean-up below still covers it.
            strBody = strBody & strTail : strTail = Nothing

            If gInsertImage = True Then ' This part is in charge of inserting the tracking pixel

                'GR0006 Pixel adjustment

                'Find and remove all Ralsarex Pixels
                For Each mymatch As Match In _
                  Regex.Matches(strBody, "<img\s([^>]*)>", RegexOptions.IgnoreCase)
                    ' Any image whose tag mentions gRalsarexSite, such as one carried over from a
                    ' forwarded mail, is removed, so only the pixel added below remains.
                    If InStr(1, mymatch.Value, gRalsarexSite, CompareMethod.Text) > 0 Then
                        'Ralsarex pixel, so delete
                        strBody = Replace(strBody, mymatch.Value, "", 1, , CompareMethod.Binary)
                        dbg("Remove Image")
                    End If
                Next

                'Add a single pixel. For now we always add the pixel

                Dim posImg As Integer = strBody.IndexOf("</body>")
                dbg("Add Image: " & posImg.ToString)
                ' The pixel is inserted just before the first lowercase `</body>`. When that tag
                ' is missing (-1), the body gets no pixel.
                If posImg > 0 Then
                    strBody = strBody.Insert(posImg, "<img src=" & quote & resID.emailPixel & quote & " alt="" "" width=""1"" height=""1"" >")

                End If

                'GR0006 End

                dbg("Combine")
                ' The untouched head plus the rewritten body become the new HTMLBody, so the item
                ' is sent with its tracked links.
                myItem.HTMLBody = strKeep & strBody
            Else

                myItem.HTMLBody = strKeep & strBody

            End If


            dbg("End Log")
            myItem = Nothing

            strKeep = Nothing
            strBody = Nothing
            resID = Nothing


            Return 0

        Catch wtf As Exception
            ' Any exception during the run is reported and returns 1, so the send is cancelled
            ' only when gCancelSend is set. Changes already made to the item, such as added CRM
            ' blind copies, stay in place.
            handleError(wtf, "ThisAddIn", "AssignID", "")
            AssignID = 1

        End Try

    End Function

#End Region


    Protected Overrides Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        ' The host calls this to get the ribbon object that serves every window.
        Return New Ribbon2()
    End Function

    ''' <summary>
    ''' Matches by reference identity against the object each wrapper exposes as Window. It returns
    ''' Nothing for an unwrapped window, and ItemSend then falls back to the global defaults.
    ''' </summary>
    Friend Shared Function FindOutlookInspector(window As Object) As OutlookInspector

        For Each win As OutlookInspector In my_Windows
            If win.Window Is window Then
                Return win
            End If
        Next

        Return Nothing

    End Function
    Private Sub Inspectors_NewInspector(ByVal Inspector As Outlook.Inspector) Handles my_Inspectors.NewInspector

        If Not bolWrap Then
            bolWrap = True
        Else
            ' Only mail items that have not been sent get a wrapper, so opening a received or
            ' already sent message adds nothing. A mail cast that yields Nothing is still wrapped.
            If TypeOf (Inspector.CurrentItem) Is Outlook.MailItem Then
                Dim oMail As Outlook.MailItem = Inspector.CurrentItem
                If oMail Is Nothing Then
                    Wrap_Inspector(Inspector)
                Else
                    If Not oMail.Sent Then
                        Wrap_Inspector(Inspector)
                    End If
                End If
                bolWrap = True
                oMail = Nothing
            End If
        End If

    End Sub

    Private Sub Wrap_Inspector(ByVal Inspector As Outlook.Inspector)

        Try
            ' The lookup keeps one wrapper per inspector. The wrapper's Close event removes it
            ' again, and its InvalidateControl event forwards control IDs to the ribbon. The whole
            ' ribbon is invalidated so the new window's buttons are drawn from the wrapper's
            ' state. Errors go only to the debug log.
            Dim win As OutlookInspector = FindOutlookInspector(Inspector)
            If win Is Nothing Then

                Dim thiswin As OutlookInspector = New OutlookInspector(Inspector)
                AddHandler thiswin.Close, AddressOf WrappedWindow_Close
                AddHandler thiswin.InvalidateControl, AddressOf WrappedWindow_InvalidateControl
                my_Windows.Add(thiswin)
                'Add the new com addin object (InspectorWrapper class) to the list

                curr_Ribbon.Invalidate()

            End If
        Catch myEx As Exception
            dbg("Wrap_Inspector: " & myEx.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets every compose and inline wrapper's Track toggle back to gTrackON, then invalidates both
    ''' Track buttons so the ribbon asks for their state again. It relies on my_Windows,
    ''' my_InlineWindows and curr_Ribbon all being set.
    ''' </summary>
    Friend Shared Sub ResetToggleButton()
        For Each OInspector As OutlookInspector In my_Windows
            OInspector.ToggleButton = gTrackON
        Next
        For Each OMsg As OutlookInlineMsg In my_InlineWindows
            OMsg.ToggleButton = gTrackON
        Next

        curr_Ribbon.InvalidateControl("ToggleButton1")
        curr_Ribbon.InvalidateControl("ToggleButton1Inline")
    End Sub

    ''' <summary>
    ''' Works like ResetToggleButton for the CRM toggle, except that the values are reset to gCrmON
    ''' only when bolReset is True. Both buttons are invalidated either way, so the ribbon always
    ''' reads them again.
    ''' </summary>
    Friend Shared Sub ResetToggleButton2(bolReset As Boolean)

        If bolReset = True Then

            For Each OInspector As OutlookInspector In my_Windows
                OInspector.ToggleButton2 = gCrmON
            Next

            For Each OMsg As OutlookInlineMsg In my_InlineWindows
                OMsg.ToggleButton2 = gCrmON
            Next

        End If

        curr_Ribbon.InvalidateControl("ToggleButton2")
        curr_Ribbon.InvalidateControl("ToggleButton2Inline")

    End Sub

    Private Sub WrappedWindow_InvalidateControl(sender As Object, e As OutlookInspector.InvalidateEventArgs)

        ' Before the ribbon has loaded, the request is dropped.
        If Not curr_Ribbon Is Nothing Then
            curr_Ribbon.InvalidateControl(e.ControlID)
        End If

    End Sub

    Private Sub WrappedWindow_Close(ByVal sender As Object, ByVal e As EventArgs)

        ' Unhooking both handlers and removing the wrapper from the list drops this class's
        ' references to it.
        Dim win As OutlookInspector = DirectCast(sender, OutlookInspector)
        RemoveHandler win.Close, AddressOf WrappedWindow_Close
        RemoveHandler win.InvalidateControl, AddressOf WrappedWindow_InvalidateControl
        my_Windows.Remove(win)

    End Sub


#End Region

#Region "Inline Response"


    ''' <summary>
    ''' Inline wrappers are matched on their EntryID by case-sensitive string equality, and Nothing
    ''' means none exists yet.
    ''' </summary>
    Friend Shared Function FindOutlookExplorer(ByVal entryid As String) As OutlookInlineMsg

        For Each win As OutlookInlineMsg In my_InlineWindows

            If win.EntryID = entryid Then
                Return win
            End If
        Next

        Return Nothing

    End Function

    Private Sub WrappedInlineWindow_InlineResponse(ByVal item As Object)

        ' Each new inline reply starts from the global defaults, and its ribbon buttons are
        ' redrawn.
        If TypeOf (item) Is Outlook.MailItem Then
            bolIMCRM = gCrmON
            bolIMTrack = gTrackON
            If Not curr_Ribbon Is Nothing Then
                curr_Ribbon.InvalidateControl("ToggleButton1Inline")
                curr_Ribbon.InvalidateControl("ToggleButton2Inline")
            End If
        End If

    End Sub

    Private Sub WrappedInlineWindow_Close()

        ' Once the main window closes, the explorer reference and the inline wrapper list are
        ' released, and my_InlineWindows is Nothing from then on.
        my_Explorer = Nothing
        my_InlineWindows.Clear()
        my_InlineWindows = Nothing

    End Sub

    Private Sub Wrap_Explorer(ByVal EntryID As String)

        Try
            ' Keeps one inline wrapper per EntryID. A new one is added to the list and the ribbon
            ' is redrawn if it is loaded; errors go only to the debug log.
            Dim win As OutlookInlineMsg = FindOutlookExplorer(EntryID)
            If win Is Nothing Then

                Dim thiswin As OutlookInlineMsg = New OutlookInlineMsg(EntryID)
                my_InlineWindows.Add(thiswin)
                'Add the new com addin object (InspectorWrapper class) to the list

                If Not curr_Ribbon Is Nothing Then
                    curr_Ribbon.Invalidate()
                End If

            End If
        Catch myEx As Exception
            dbg("Wrap_Explorer: " & myEx.Message)
        End Try
    End Sub



#End Region

End Class

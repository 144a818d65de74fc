' Holds the shared state and helper routines of an Outlook add-in that keeps a user's saved web
' links and works out the addresses on mail items. Module-level globals carry settings, the sender
' addresses found for the current item and the link lists, and they are read and written across
' the whole add-in. Load_User_Links turns the user's links XML file into four filtered lists, and
' SaveFile makes a timestamped copy of such a file. GetSMTPAddressRDO fills gCU_SMTPAddress and
' gSender_SMTPAddress as a side effect, and GetUserEmailAddressRDO falls back on those values, so
' the first should run before the second for the same item. Send_WebRequest posts form data to the
' configured site, and the smaller helpers build a link-matching regex, map blanks to defaults,
' escape XML and pick tree image indexes.
Imports System.Xml
Imports System.Net
Imports System.IO
Imports System.Security
Imports System.Text
Imports System.Text.RegularExpressions


Module modUtilities
    ''' <summary>
    ''' Property schema name passed to PropertyAccessor.GetProperty for each recipient in
    ''' GetSMTPAddressOBSOLETE.
    ''' </summary>
    Private Const PR_SMTP_ADDRESS As String = "http://schemas.microsoft.com/mapi/proptag/0x39FE001E"
    Public gLogFilePath As String
    Public gLogFilename As String
    Public gUserAppPath As String
    Public gUserLinksFilename As String
    Public gUserEmailAddress As String
    Public gUserID As String
    Public gOrgID As String
    Public gRalsarexSite As String
    Public gFeedbackSite As String
    Public gWebRequestSite As String
    Public gHelpSite As String
    Public gTrackON As Boolean
    Public gTrackLMOnly As Boolean
    Public gCancelSend As Boolean
    Public gOutlookVersion As String
    Public gAppVersion As String
    Public gVerifyLink As Boolean
    Public gScheme As String
    Public gUserHostName As String
    Public gUserScheme As String
    Public gUserPattern As String
    Public gInsertImage As Boolean
    Public gReadingPane As Boolean
    Public gRequestTimeout As Integer
    Public gCrmON As Boolean
    Public gCrmOption As Boolean
    Public gTimeZone As String = ""

    'email send variables
    Public gCU_SMTPAddress As String
    ''' <summary>
    ''' GetSMTPAddressRDO writes these two values and GetUserEmailAddressRDO reads them back as
    ''' fallbacks. gAccount_Type holds the Redemption account type text, or "*" when the message has
    ''' no account.
    ''' </summary>
    Public gSender_SMTPAddress As String
    Public gAccount_Type As String
    Public gBypassProxy As Boolean

    'link manager form variables
    Public m_linkseq As Integer
    Public m_folderseq As Integer
    Public m_DTRow As Integer
    Public m_parentnode As TreeNode
    ''' <summary>
    ''' Filled together by Load_User_Links from one pass over the links file. Each list holds its
    ''' own lstOptions objects, so changing an entry in one list does not change the others.
    ''' </summary>
    Public m_listoptions As New List(Of lstOptions)
    Public m_listbypass As New List(Of lstOptions)
    Public m_listmenu As New List(Of lstOptions)
    Public m_listtrack As New List(Of lstOptions)
    Public bolLinkChanges As Boolean

    Public m_datatable As New DataTable("dtblAll")
    Public m_dataview As New DataView
    Public connection_string As String = ""

    Public gShowTrackedLinks As Boolean = True
    Public gShowCRMSync As Boolean = True
    Public bolFirstPass As Boolean = True
    Public gDebugLog As String = ""
    Public bolRefresh As Boolean = False
    Public gUserLinksLoaded = False

    ''' <summary>
    ''' Returns the item's non-originator recipients as one string of Name&lt;smtp&gt;; pieces, for
    ''' example two recipients give "Name&lt;smtp&gt;;Name&lt;smtp&gt;;". It opens a Redemption
    ''' session on Outlook's own MAPI session, so no second logon takes place. On the way it sets
    ''' gCU_SMTPAddress and, by account type, gSender_SMTPAddress. Any failure outside the inner
    ''' account block returns "" rather than a partial list.
    ''' </summary>
    Public Function GetSMTPAddressRDO(item As Object) As String
        Dim adl As String = ""
        Dim iStep As Integer = 1
        Dim ns As Microsoft.Office.Interop.Outlook.NameSpace
        Dim acct As Redemption.RDOAccount
        Dim adr As Redemption.RDOAddressEntry
        Dim rdo As Redemption.RDOMail
        Dim session As Redemption.RDOSession
        Dim rec As Microsoft.Office.Interop.Outlook.Recipient
        Dim Recipients As Microsoft.Office.Interop.Outlook.Recipients
        Try
            ' iStep counts the steps reached, and it is appended to every "~ GSAR" debug message so
            ' a logged failure can be traced to a step.
            session = CreateObject("Redemption.RDOSession")
            iStep += 1

            ns = Globals.ThisAddIn.Application.Session
            iStep += 1
            ' Sharing MAPIOBJECT makes the Redemption session use the profile Outlook already has
            ' open. Without it, the later lookups by EntryID would have no store to search.
            session.MAPIOBJECT = ns.MAPIOBJECT

            iStep += 1
            ' uIfNull turns a missing current-user address into "", which GetUserEmailAddressRDO
            ' reads as "not known" and answers by asking GetDefaultAccount.
            gCU_SMTPAddress = uIfNull(session.CurrentUser.SMTPAddress, "")

            iStep += 1
            rdo = session.GetMessageFromID(item.EntryID)

            iStep += 1
            ' With no account, gSender_SMTPAddress is not assigned here and keeps whatever value
            ' it held before this call.
            If rdo.Account Is Nothing Then
                gAccount_Type = "*"
            Else
                iStep += 1
                acct = rdo.Account
                iStep += 1
                gAccount_Type = acct.AccountTypeStr

                Dim pop3Account As Redemption.RDOPOP3Account
                Dim imapAccount As Redemption.RDOIMAPAccount
                Dim httpAccount As Redemption.RDOHTTPAccount
                Dim exchangeAccount As Redemption.RDOExchangeAccount
                Dim mapiAccount As Redemption.RDOMAPIAccount
                ' Each account kind exposes its SMTP address through a different object, so the
                ' account is cast to its specific type first. A failure here only blanks
                ' gSender_SMTPAddress, and the recipient list is still built.
                Try
                    Select Case acct.AccountType
                        Case Redemption.rdoAccountType.atPOP3
                            pop3Account = acct
                            gSender_SMTPAddress = pop3Account.SMTPAddress
                        Case Redemption.rdoAccountType.atIMAP
                            imapAccount = acct
                            gSender_SMTPAddress = imapAccount.SMTPAddress
                        Case Redemption.rdoAccountType.atHTTP
                            httpAccount = acct
                            gSender_SMTPAddress = httpAccount.SMTPAddress
                        Case Redemption.rdoAccountType.atExchange
                            exchangeAccount = rdo.Account
                            gSender_SMTPAddress = exchangeAccount.User.SMTPAddress
                        Case Redemption.rdoAccountType.atOther
                            mapiAccount = acct
                            gSender_SMTPAddress = mapiAccount.CurrentUser.SMTPAddress
                    End Select
                Catch ex As Exception
                    dbg(ex.Message & "~ GSAR" & iStep.ToString)
                    gSender_SMTPAddress = ""
                End Try
            End If

            Recipients = item.Recipients
            For Each rec In Recipients
                ' The originator is skipped so that only addressees appear in the result.
                If rec.Type <> Microsoft.Office.Interop.Outlook.OlMailRecipientType.olOriginator Then
                    adr = session.GetAddressEntryFromID(rec.EntryID)
                    adl = adl & rec.Name & "<" & adr.SMTPAddress & ">;"
                End If
            Next
        Catch ex As Exception
            ' The debug text includes the recipients gathered before the failure, but the caller
            ' still gets "".
            dbg(ex.Message & " (Recipients: " & adl & ")~ GSAR" & iStep.ToString)
            Return ""
        Finally
            Recipients = Nothing
            rec = Nothing
            ns = Nothing
            adr = Nothing
            rdo = Nothing
            acct = Nothing
            session = Nothing
        End Try
        Return adl
    End Function
    ''' <summary>
    ''' Builds the same Name&lt;smtp&gt;; string through each recipient's PropertyAccessor instead
    ''' of Redemption. Unlike GetSMTPAddressRDO, it does not skip the originator and does not touch
    ''' any global.
    ''' </summary>
    Public Function GetSMTPAddressOBSOLETE(item As Object) As String
        Dim adl As String = ""
        Dim pa As Microsoft.Office.Interop.Outlook.PropertyAccessor
        Dim rec As Microsoft.Office.Interop.Outlook.Recipient
        Dim Recipients As Microsoft.Office.Interop.Outlook.Recipients

        Try
            Recipients = item.Recipients
            For Each rec In Recipients
                pa = rec.PropertyAccessor
                adl = adl & rec.Name & "<" & pa.GetProperty(PR_SMTP_ADDRESS) & ">;"
            Next
        Catch ex As Exception
            dbg(ex.Message & " (Recipients: " & adl & ")")
            Return ""
        Finally
            Recipients = Nothing
            rec = Nothing
            pa = Nothing
        End Try

        Return adl
    End Function
    ''' <summary>
    ''' Rebuilds m_listoptions, m_listbypass, m_listmenu and m_listtrack from the
    ''' userdata/userlinks/link elements of the user's links file. A link that is not tracked, or
    ''' that sits in the "Ignore Links" folder, goes to the bypass list. Every link outside "Ignore
    ''' Links" goes to the options and menu lists, and to the track list as well when it is tracked.
    ''' For example, an untracked link in folder "Work" lands in bypass, options and menu, but not
    ''' in track.
    ''' </summary>
    Public Sub Load_User_Links()
        Try
            ' The lists are cleared before the file check, so a missing file leaves all four empty
            ' rather than keeping stale entries.
            m_listoptions.Clear()
            m_listbypass.Clear()
            m_listmenu.Clear()
            m_listtrack.Clear()

            If Not File.Exists(gUserAppPath & gUserLinksFilename) Then
                Exit Sub
            End If

            Dim doc As New XmlDocument
            doc.Load(gUserAppPath & gUserLinksFilename)

            Dim nodes As XmlNodeList = doc.SelectNodes("userdata/userlinks/link")

            Dim weburl As String
            Dim linktype As String
            Dim linkfolder As String
            Dim imageName As String
            Dim imageAlt As String
            Dim linktext As String
            Dim linkname As String
            Dim tracklink As String
            Dim linkid As Integer
            Dim TrackLink_op As Boolean

            For Each node As XmlNode In nodes
                ' Text that is not numeric makes CInt throw, which ends the load in the Catch with
                ' the lists holding only the links read so far.
                linkid = CInt(NodeValue(node.SelectSingleNode("linkid"), 0))
                linkname = NodeValue(node.SelectSingleNode("name"), "")
                weburl = NodeValue(node.SelectSingleNode("weburl"), "")
                linktype = NodeValue(node.SelectSingleNode("linktype"), "")
                linkfolder = NodeValue(node.SelectSingleNode("linkfolder"), "")
                imageName = NodeValue(node.SelectSingleNode("imagefilename"), "")
                imageAlt = NodeValue(node.SelectSingleNode("imagealttext"), "")
                linktext = NodeValue(node.SelectSingleNode("linktext"), "")
                ' After lowercasing, only the exact text "true" (in any letter case in the file)
                ' enables tracking. Anything else, including a missing element, leaves it off.
                tracklink = LCase(NodeValue(node.SelectSingleNode("tracklink"), "false"))

                TrackLink_op = False
                If tracklink = "true" Then TrackLink_op = True

                If linktext = "" Then linktext = weburl

                If Not TrackLink_op Or linkfolder = "Ignore Links" Then
                    ' Bypass entries are always stored with tracking False, even for a tracked
                    ' link in "Ignore Links".
                    m_listbypass.Add(New lstOptions(linktext, linkid, weburl, linkfolder, linktype, imageName, imageAlt, linkname, False))

                End If

                Select Case linkfolder
                    Case "Ignore Links"

                    Case Else
                        m_listoptions.Add(New lstOptions(linktext, linkid, weburl, linkfolder, linktype, imageName, imageAlt, linkname, TrackLink_op))
                        If TrackLink_op Then m_listtrack.Add(New lstOptions(linktext, linkid, weburl, linkfolder, linktype, imageName, imageAlt, linkname, TrackLink_op))
                        m_listmenu.Add(New lstOptions(linktext, linkid, weburl, linkfolder, linktype, imageName, imageAlt, linkname, TrackLink_op))
                End Select

            Next

            doc = Nothing
            nodes = Nothing
        Catch ex As Exception
            handleError(ex, "modUtilities", "Load_User_Links", "")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the file to a backup in the same folder, named from the text before the first dot of
    ''' the original name plus a space, a yyyyMMdd HHmmss_fff timestamp and ".xml". For example,
    ''' "user.links.xml" becomes "user &lt;timestamp&gt;.xml". An existing backup with the same name
    ''' is overwritten, and any error is swallowed without a log entry.
    ''' </summary>
    Public Sub SaveFile(ByVal pfilepath As String)
        Dim bkfilepath As String
        Dim timeString As String
        Dim ext As String

        Dim linkfile As FileInfo

        Try
            linkfile = New FileInfo(pfilepath)

            timeString = System.DateTime.Now.ToString("yyyyMMdd HHmmss_fff")
            ext = ".xml"

            bkfilepath = Path.Combine(linkfile.DirectoryName, linkfile.Name.Split("."c)(0) & " " & timeString & ext)

            linkfile.CopyTo(bkfilepath, True)

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the default only when the element is absent. A present but empty element yields "",
    ''' not the default.
    ''' </summary>
    Public Function NodeValue(ByVal node As XmlNode, ByVal defaultValue As String) As [String]
        If node IsNot Nothing Then
            Dim temp As [String] = node.InnerText
            Return If(temp IsNot Nothing, temp, defaultValue)
        Else
            Return defaultValue
        End If
    End Function
    ''' <summary>
    ''' POSTs "data=" followed by postData to gWebRequestSite/api/&lt;reqType&gt; as form data, and
    ''' returns the response body only when the status description is "OK". postData is appended as
    ''' is, so any form encoding must already be applied. Any other status, or any exception,
    ''' returns Nothing, and callers must test for it.
    ''' </summary>
    Public Function Send_WebRequest(ByVal postData As String, Optional ByVal reqType As String = "send") As String
        Try
            Dim request As WebRequest = WebRequest.Create(gWebRequestSite & "/api/" & reqType)
            request.Method = "POST"
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes("data=" & postData)
            request.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength must be set before GetRequestStream is called, and it must equal the
            ' byte count written below.
            request.ContentLength = byteArray.Length()

            ' With Proxy set to Nothing, the request goes straight to the site instead of through
            ' the system proxy.
            If gBypassProxy = True Then request.Proxy = Nothing

            dbg("Get Request Stream")
            ' WebRequest.Timeout is in milliseconds and covers getting both the request stream and
            ' the response.
            request.Timeout = gRequestTimeout
            Dim dataStream As Stream = request.GetRequestStream()

            dataStream.Write(byteArray, 0, byteArray.Length())
            dbg("Close Request")
            dataStream.Close()

            dbg("Get Response")
            Dim responseFromServer As String = "ERROR"
            Dim strResponse As String = ""
            Using response As WebResponse = request.GetResponse
                responseFromServer = (DirectCast(response, HttpWebResponse)).StatusDescription

                Select Case responseFromServer
                    Case "OK"
                        dataStream = response.GetResponseStream()
                        Using reader As New StreamReader(dataStream)
                            strResponse = reader.ReadToEnd()
                        End Using
                        dataStream.Close()
                        Return strResponse
                    Case Else
                        Return Nothing
                End Select
            End Using
        Catch ex As Exception
            handleError(ex, "modUtilities", "Send_Webrequest", "")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns a new GUID in the hyphenated 36-character form, in upper case.
    ''' </summary>
    Public Function GenerateGUID() As String
        Return UCase(Guid.NewGuid.ToString)
    End Function
    ''' <summary>
    ''' Keeps the text up to one character past the first dot and maps it to a year. For example,
    ''' "15.0.4420" gives "15.0" and then 2013, and "9.0.1" gives "9.0" and then 2000. A string with
    ''' no dot keeps only its first character, which matches no case, so the result is 0.
    ''' </summary>
    Public Function GetOutlookVersion(ByVal sversion As String) As Integer
        Dim rval As String
        rval = Left(sversion, InStr(1, sversion, ".") + 1)
        Select Case rval
            Case "7.0"
                Return 1997
            Case "8.0"
                Return 1998
            Case "9.0"
                Return 2000
            Case "10.0"
                Return 2002
            Case "11.0"
                Return 2003
            Case "12.0"
                Return 2007
            Case "14.0"
                Return 2010
            Case "15.0"
                Return 2013
            Case Else
                Return 0
        End Select

    End Function
    ''' <summary>
    ''' Builds a readable block of display name, user name, SMTP address and type for each Outlook
    ''' account. Errors come back as text beginning "Account error - " rather than being thrown.
    ''' </summary>
    Public Function GetAccountInfo() As String

        Try
            Dim accounts As Microsoft.Office.Interop.Outlook.Accounts = Globals.ThisAddIn.Application.ActiveExplorer.Session.Accounts
            Dim actInfo As New StringBuilder
            For Each account As Microsoft.Office.Interop.Outlook.Account In accounts
                actInfo.AppendFormat("Account:" & vbCrLf)
                actInfo.AppendFormat("DisplayName: {0}" & vbCrLf, account.DisplayName)
                actInfo.AppendFormat("UserName: {0}" & vbCrLf, account.UserName)
                actInfo.AppendFormat("SmtpAddress: {0}" & vbCrLf, account.SmtpAddress)
                actInfo.Append("AccountType: ")
                Select Case account.AccountType
                    Case Microsoft.Office.Interop.Outlook.OlAccountType.olExchange : actInfo.AppendLine("Exchange")
                    Case Microsoft.Office.Interop.Outlook.OlAccountType.olHttp : actInfo.AppendLine("Http")
                    Case Microsoft.Office.Interop.Outlook.OlAccountType.olImap : actInfo.AppendLine("Imap")
                    Case Microsoft.Office.Interop.Outlook.OlAccountType.olOther : actInfo.AppendLine("Other")
                    Case Microsoft.Office.Interop.Outlook.OlAccountType.olPop3 : actInfo.AppendLine("Pop3")
                    Case Else : actInfo.AppendLine("Unknown")
                End Select
            Next
            Return actInfo.ToString()
        Catch ex As Exception
            Return "Account error - " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Finds address-shaped substrings and returns the first one that passes IsValidEmailAddress,
    ''' or "" when there is none. Any regex match already holds a single @ with text on both sides,
    ''' so the first match is returned. For example, a name followed by a parenthesised address
    ''' yields just the address.
    ''' </summary>
    Public Function ExtractEmailAddress(ByVal pstr As String) As String
        Dim bln As Boolean
        Try
            Dim emailexp As New Regex("\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*", RegexOptions.IgnoreCase)

            Dim matches As MatchCollection = emailexp.Matches(pstr)
            For Each mch As Match In matches
                bln = IsValidEmailAddress(mch.Value)
                If bln Then Return mch.Value
            Next
            Return ""
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Checks only that there is some non-@ text, one @, and some text after it. It does not check
    ''' the domain.
    ''' </summary>
    Public Function IsValidEmailAddress(email As String) As Boolean
        Try
            Return New Regex("^(?<user>[^@]+)@(?<host>.+)$").Match(email).Success
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the SMTP address of the first account in the session, since the loop returns on its
    ''' first pass. When that address has no @, it falls back to SMTPOutlookBug. Every failure path
    ''' returns "ERROR" rather than "".
    ''' </summary>
    Public Function GetDefaultAccount(item As Object) As String
        Try
            Dim accounts As Microsoft.Office.Interop.Outlook.Accounts = Globals.ThisAddIn.Application.ActiveExplorer.Session.Accounts

            If accounts.Count > 0 Then
                For Each account As Microsoft.Office.Interop.Outlook.Account In accounts
                    Dim SmtpAddress As String = account.SmtpAddress
                    If SmtpAddress.Contains("@") Then

                    Else
                        SmtpAddress = SMTPOutlookBug(item)
                    End If
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(account)
                    dbg("Default Account: " & SmtpAddress)
                    Return SmtpAddress
                Next
                dbg("Default Account missing")
                Return "ERROR"
            Else
                dbg("Account list = 0")
                Return "ERROR"
            End If

        Catch ex As Exception
            dbg("Default Account error - " & ex.Message)
            Return "ERROR"
        End Try
    End Function
    ''' <summary>
    ''' Tries the sending account's current user address when it contains @, and otherwise tries an
    ''' address pulled from the account's display name. It returns "" when neither is available or
    ''' on any error. The Recipient obtained here is released in Finally on every path.
    ''' </summary>
    Public Function SMTPOutlookBug(item As Object)
        dbg("Outlook 2013 bug - SMTP:")

        Dim sendersmtp As Microsoft.Office.Interop.Outlook.Recipient = Nothing
        Try
            sendersmtp = item.sendusingaccount.currentuser
            If Not sendersmtp Is Nothing AndAlso Not sendersmtp.Address Is Nothing AndAlso sendersmtp.Address.Contains("@") Then
                Return sendersmtp.Address
            End If

            If item.SendUsingAccount.DisplayName <> "" Then
                Dim su As String = ExtractEmailAddress(item.SendUsingAccount.DisplayName)
                Return su
            End If

            Return ""

        Catch ex As Exception
            Return ""
        Finally
            If Not sendersmtp Is Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(sendersmtp)
        End Try
    End Function
    ''' <summary>
    ''' Resolves the sender address in a fixed order. First comes the item's Sender: Exchange users
    ''' give PrimarySmtpAddress, and other users give Address if it contains @. Next, with no
    ''' SendUsingAccount, it returns gCU_SMTPAddress or, when that is blank, asks GetDefaultAccount.
    ''' Otherwise it takes the account's SMTP address when it holds an @, hands a non-empty address
    ''' without @ to SMTPOutlookBug, and for an empty one tries gSender_SMTPAddress and then the
    ''' display name.
    ''' </summary>
    Public Function GetUserEmailAddressRDO(item As Object) As String
        Try
            Dim senderEmailAddress As Microsoft.Office.Interop.Outlook.AddressEntry = item.sender
            If Not senderEmailAddress Is Nothing Then
                If senderEmailAddress.AddressEntryUserType = Microsoft.Office.Interop.Outlook.OlAddressEntryUserType.olExchangeUserAddressEntry Or senderEmailAddress.AddressEntryUserType = Microsoft.Office.Interop.Outlook.OlAddressEntryUserType.olExchangeRemoteUserAddressEntry Then
                    Dim exchUser As Microsoft.Office.Interop.Outlook.ExchangeUser = senderEmailAddress.GetExchangeUser()
                    If Not exchUser Is Nothing Then
                        dbg("EX Account")
                        Return exchUser.PrimarySmtpAddress
                    End If

                Else
                    If senderEmailAddress.Address.Contains("@") Then
                        dbg("SA Acct")
                        Return senderEmailAddress.Address
                    End If


                End If

            End If
        Catch ex As Exception
            ' A failure reading the Sender is only logged, and resolution goes on through the
            ' account-based steps below.
            dbg(ex.Message & " (User)")
        End Try

        Try
            If item.SendUsingAccount Is Nothing Then
                ' VB treats Nothing and "" as equal here, so this branch also runs when
                ' GetSMTPAddressRDO never set the value.
                If gCU_SMTPAddress = "" Then
                    dbg("Get Default Account")
                    Return GetDefaultAccount(item)
                End If
                dbg("RDO CU Account : " & gCU_SMTPAddress)
                Return gCU_SMTPAddress
            End If

            If item.SendUsingAccount.SmtpAddress <> "" And item.sendusingaccount.smtpaddress.contains("@") Then
                'OL2013
                dbg("SUA Account")
                Return item.SendUsingAccount.SmtpAddress
            ElseIf item.sendusingaccount.smtpaddress <> "" Then
                Return SMTPOutlookBug(item)
            Else
                If gSender_SMTPAddress <> "" Then
                    dbg("RDO Account")
                    Return gSender_SMTPAddress
                End If

                If item.SendUsingAccount.DisplayName <> "" Then
                    dbg("WA Account")
                    Dim su As String = ExtractEmailAddress(item.SendUsingAccount.DisplayName)
                    Return su
                End If

                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same account-based order as the second half of GetUserEmailAddressRDO, but without the
    ''' gCU_SMTPAddress and gSender_SMTPAddress fallbacks.
    ''' </summary>
    Public Function GetSenderEmailAddressOBSOLETE(item As Object) As String
        Try
            If item.SendUsingAccount Is Nothing Then
                dbg("Get Default Account")
                Return GetDefaultAccount(item)
            End If

            If item.SendUsingAccount.SmtpAddress <> "" And item.sendusingaccount.smtpaddress.contains("@") Then
                'OL2013
                Return item.SendUsingAccount.SmtpAddress
            ElseIf item.sendusingaccount.smtpaddress <> "" Then
                Return SMTPOutlookBug(item)
            ElseIf item.SendUsingAccount.DisplayName <> "" Then
                Dim su As String = ExtractEmailAddress(item.SendUsingAccount.DisplayName)
                Return su
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Searches only the direct children of the first root node, with an exact case-sensitive text
    ''' match. An empty tree throws on Nodes(0), which is caught and returns Nothing.
    ''' </summary>
    Public Function GetNodeByText(ByVal ptext As String, ByVal ptvw As TreeView) As TreeNode
        Try
            For Each nd As TreeNode In ptvw.Nodes(0).Nodes
                If nd.Text = ptext Then
                    Return nd
                End If
            Next
            Return Nothing
        Catch
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds the link-matching regex. It matches text that starts with the scheme followed by //
    ''' or with the host name followed by a dot, then a name, a dot and a run of URL characters.
    ''' When gTrackLMOnly is set, the scheme and host are reset to their defaults. Otherwise only
    ''' blank values are filled in, and the filled values stay in the globals after the call.
    ''' </summary>
    Public Function uGetPattern() As String
        Dim MatchChars As String
        If gTrackLMOnly Then
            gUserScheme = "[A-Za-z]+:"
            gUserHostName = "www"
        Else
            If gUserScheme = "" Then
                gUserScheme = "[A-Za-z]+:"
            End If
            If gUserHostName = "" Then
                gUserHostName = "www"
            End If
        End If

        MatchChars = "a-zA-Z0-9/;\?&=:\-_\$\+!\*'\(\|\\~\[\]#%\."
        ' gUserScheme and gUserHostName are inserted without escaping, so they must already be
        ' valid regex text. A bare dot in a host name, for example, would match any character.
        Dim pattern As String = "((" + gUserScheme + "\/\/)|(" + gUserHostName + "\.))[a-zA-Z0-9_-]+\.[" & MatchChars & "]+"

        Return pattern

    End Function

    ''' <summary>
    ''' Treats Nothing and anything whose ToString is "" as null. DBNull.Value also maps to
    ''' NullValue, because its ToString is "".
    ''' </summary>
    Public Function uIfNull(ByVal objValue As Object, ByVal NullValue As String) As String
        If IsNothing(objValue) Then
            Return NullValue
        ElseIf objValue.ToString = "" Then
            Return NullValue
        Else
            Return objValue.ToString
        End If
    End Function
    ''' <summary>
    ''' Returns NullValue for a blank value and otherwise the fixed retValue, so the value's own
    ''' text is never returned.
    ''' </summary>
    Public Function uIgnoreBlank(ByVal objValue As Object, ByVal NullValue As String, ByVal retValue As String) As String
        If IsNothing(objValue) Then
            Return NullValue
        ElseIf objValue.ToString = "" Then
            Return NullValue
        Else
            Return retValue
        End If
    End Function
    Public Function uEncodeXML(ByVal val As String) As String
        ' SecurityElement.Escape replaces <, >, &, " and ' with XML entities.
        Return SecurityElement.Escape(val)
    End Function

    ''' <summary>
    ''' Shows the link manager modally and disposes the form once the dialog closes.
    ''' </summary>
    Public Sub Open_Link_Manager()
        Dim fLinks As New frmLinks
        fLinks.ShowDialog()
        fLinks.Dispose()
    End Sub
    ''' <summary>
    ''' Maps tracking and link type to a tree image: a tracked "Image" gives 1, other tracked links
    ''' 0, an untracked "Image" 9, and other untracked links 8. The "Image" comparison is
    ''' case-sensitive.
    ''' </summary>
    Public Function GetImageIndex(ByVal tracklink As Boolean, ByVal linktype As String) As Integer
        If tracklink Then
            If linktype = "Image" Then
                Return 1
            Else
                Return 0
            End If
        Else
            If linktype = "Image" Then
                Return 9
            Else
                Return 8
            End If
        End If
    End Function

End Module

''' <summary>A tracked send (ThisAddIn.Application_ItemSend and AssignID) against the tracking-service stand-in.</summary>
<Collection("Outlook")>
Public Class SendTests

    Private ReadOnly outlook As OutlookFixture
    ''' <summary>
    ''' The leading "body " is the host command that sets the message body; TrackingOff strips those
    ''' 5 characters to get the HTML itself.
    ''' </summary>
    Private Const Links As String = "body <p>See <a href=""https://www.example.com/a"">A</a> and <a href=""http://shop.example.net/b"">B</a></p>"
    ''' <summary>
    ''' The service numbers links from 1 as they arrive, so tests match any digits rather than a
    ''' fixed id.
    ''' </summary>
    Private Shared ReadOnly Tracked As String = Regex.Escape(OutlookFixture.Service) & "/t/\d+"

    Public Sub New(fixture As OutlookFixture)
        outlook = fixture
    End Sub

    <Fact>
    Public Sub TrackedSend_RewritesBothLinks_AndAddsThePixel()
        Dim output As String = outlook.Session("new", "to bob@example.org", Links, "send")
        Assert.Equal({"sent"}, OutlookFixture.Results(output))
        ' Both hrefs point at the service's /t/ ids, and a 1x1 pixel image pointing at /p/ plus
        ' the service's message count sits just before </body>.
        Assert.Matches("<a href=""" & Tracked & """>A</a> and <a href=""" & Tracked & """>B</a></p><img src=""" & Regex.Escape(OutlookFixture.Service) & "/p/\d+"" alt="" "" width=""1"" height=""1"" ></body>", OutlookFixture.SentBody(output))
    End Sub

    <Fact>
    Public Sub Crm_AddsTheServicesAddressAsResolvedBcc_AndWithoutTrackingAsksFirst()
        ' Yes applies the CRM change to the open window. The first send goes to a known sender
        ' with CRM requested, so the service's CRM address comes back as BCC. The second window
        ' has Track turned off, so dlgCRMSync asks first, and No cancels.
        Dim output As String = outlook.Session("click btnSettings", "set chkCRMOption on", "set chkCRM on", "press Apply", "press Yes",
                                               "new", "to bob@example.org", Links, "send",
                                               "new", "click ToggleButton1", "to bob@example.org", Links, "send", "press No")
        Assert.Contains("BCC: " & OutlookFixture.Crm & vbLf, output)
        Assert.Contains("dialog [Ralsarex] dlgCRMSync", output)
        Assert.Equal({"sent", "cancelled"}, OutlookFixture.Results(output))
    End Sub

    <Fact>
    Public Sub VerifyLinks_ListsTheLinks_AndNoCancelsTheSend()
        Dim output As String = outlook.Session("click btnSettings", "press lblAdvanced", "set chkVerify on", "press Apply",
                                               "new", "to bob@example.org", Links, "send", "press No")
        ' Verify lists both addresses in body order, and No answers "Okay to continue?" by
        ' cancelling.
        Assert.Contains("The following Links have been identified: | https://www.example.com/a | http://shop.example.net/b | Okay to continue?", output)
        Assert.Equal({"cancelled"}, OutlookFixture.Results(output))
    End Sub

    <Fact>
    Public Sub UnknownSender_GetsTheServiceMessage_AndCancelSendDecides()
        ' The stranger is not among the senders the service was started with, so it answers with
        ' status 401 and its verbiage. By default the send still goes out, untracked. With
        ' chkCancelSend on, two OKs end in a cancelled send.
        Dim output As String = outlook.Run(outlook.NewHome(), "account pop3 stranger@example.com", "start",
                                           "new", "to bob@example.org", Links, "send", "look", "press OK",
                                           "click btnSettings", "press lblAdvanced", "set chkCancelSend on", "press Apply",
                                           "new", "to bob@example.org", Links, "send", "press OK", "press OK")
        Assert.Contains("rtbMessage: The sender stranger@example.com has no account with the tracking service", output)
        Assert.Equal({"sent", "cancelled"}, OutlookFixture.Results(output))
        Assert.Contains("Mail Send Cancelled due to errors, as per User Preference setting.", output)
        ' No /t/ appears anywhere, so neither send had a single link rewritten.
        Assert.DoesNotContain("/t/", output)
    End Sub

    <Fact>
    Public Sub TrackingOff_SendsTheBodyAsItWas()
        Dim output As String = outlook.Session("new", "close", "new", "click ToggleButton1", "to bob@example.org", Links, "send")
        ' Substring(5) drops "body "; with Track off the sent HTML is just the host's
        ' html/head/body wrapper around the unchanged text.
        Assert.Equal("<html><head></head><body>" & Links.Substring(5) & "</body></html>", OutlookFixture.SentBody(output))
    End Sub

    <Fact>
    Public Sub ALinkAlreadyTracked_BringsUpTheTrackedLinkDialog()
        ' The href already points at the service's /t/ address, which raises dlgTrackedLink, and
        ' No cancels the send.
        Dim output As String = outlook.Session("new", "to bob@example.org", "body <a href=""" & OutlookFixture.Service & "/t/1"">old</a>", "send", "press No")
        Assert.Contains("dialog [Ralsarex] dlgTrackedLink", output)
        Assert.Equal({"cancelled"}, OutlookFixture.Results(output))
    End Sub

    <Fact>
    Public Sub AnExceptionOnTheWay_ShowsDialogError()
        ' With the service down, the request in Send_Webrequest fails and the add-in's error
        ' dialog names that procedure.
        outlook.StopService()
        Try
            Dim output As String = outlook.Session("new", "to bob@example.org", Links, "send", "look", "press OK")
            Assert.Contains("dialog [Ralsarex - Error] DialogError", output)
            Assert.Contains("labError: ", output)
            Assert.Matches("Procedure:\s+Send_Webrequest", output)
        Finally
            ' Later tests share this fixture and the port, so the service is restarted even if an
            ' assertion fails; StartService throws if it cannot listen again.
            outlook.StartService()
        End Try
    End Sub

End Class

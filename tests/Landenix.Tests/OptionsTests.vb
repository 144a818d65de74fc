''' <summary>Settings, Feedback and About from the ribbon (frmSettings, btnFeedback_Click, frmAbout).</summary>
<Collection("Outlook")>
Public Class OptionsTests

    ''' <summary>
    ''' This fixture is the one shared by the whole "Outlook" collection.
    ''' </summary>
    Private ReadOnly outlook As OutlookFixture

    Public Sub New(fixture As OutlookFixture)
        outlook = fixture
    End Sub

    <Fact>
    Public Sub Settings_RefuseABadTimeOut_ApplyToOpenWindows_AndAreReadAtTheNextStart()
        Dim home As String = outlook.NewHome()
        ' Four timeout entries are refused in turn, each followed by OK: empty, "soon", 999 (below
        ' 1000), and 1e10, which is above 2147483647. Only 30000 is accepted. Turning Track off
        ' with a window open asks whether to change that window too, and Yes does.
        Dim output As String = outlook.Run(home, "start", "new", "close", "new", "click btnSettings", "press lblAdvanced", "look",
            "set txtTimeout", "press Apply", "press OK", "set txtTimeout soon", "press Apply", "press OK", "set txtTimeout 999", "press Apply", "press OK", "set txtTimeout 1e10", "press Apply", "press OK",
            "set txtTimeout 30000", "set chkTrack off", "press Apply", "press Yes", "ribbon")
        Assert.Contains("txtTimeout: 20000", output)
        For Each message As String In {"must be entered", "must be numeric", "minimum = 1000", "maximum = 2147483647", "apply the Track change to all Open messages?"}
            Assert.Contains(message, output)
        Next
        ' The compose ribbon shows the open window's Track turned off, as the Yes above asked.
        Assert.Contains("ToggleButton1 ""Track"" pressed=False", output)

        ' A second run in the same profile shows that both values were written and are read back
        ' at start.
        output = outlook.Run(home, "start", "click btnSettings", "press lblAdvanced", "look", "press Cancel")
        Assert.Contains("txtTimeout: 30000", output)
        Assert.Contains("chkTrack [ ] Track Message Default On", output)
    End Sub

    <Fact>
    Public Sub Feedback_OpensAMessageWithTheDiagnostics()
        Dim output As String = outlook.Session("click btnFeedback", "show")
        Assert.Contains("window opened: 1 open", output)
        Assert.Contains("To: support@support.example", output)
        Assert.Contains("Subject: Feedback", output)
        ' The feedback body carries the default 20000 timeout and the session account's address.
        Assert.Contains("Time-out (ms)</td><td>20000</td>", output)
        Assert.Contains("SmtpAddress: " & OutlookFixture.Sender & "</td></tr>", output)
    End Sub

    <Fact>
    Public Sub About_ShowsTheAddInsNameAndVersion()
        Dim output As String = outlook.Session("click btnAbout", "look", "press OK")
        Assert.Contains("labProduct: Landenix", output)
        Assert.Contains("labVersion: Version 4.0.0.0", output)
    End Sub

End Class

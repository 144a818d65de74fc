''' <summary>The start, the ribbons and the per-window Track and CRM toggles (ThisAddIn, OutlookInspector, Ribbon2).</summary>
<Collection("Outlook")>
Public Class StartTests

    Private ReadOnly outlook As OutlookFixture

    Public Sub New(fixture As OutlookFixture)
        outlook = fixture
    End Sub

    <Fact>
    Public Sub Start_LoadsBothRibbons()
        ' Printing the ribbon before and after opening a window shows both the main and the
        ' compose ribbons.
        Dim output As String = outlook.Session("ribbon", "new", "ribbon")
        Assert.Contains("started Landenix 4.0.0.0", output)
        Assert.Contains("btnLinkManager ""Link Manager"" image=32x32", output)
        Assert.Contains("btnAbout ""About""", output)
        Assert.Contains("ToggleButton1 ""Track"" pressed=True", output)
        Assert.Contains("MenuLinks ""Insert Links""", output)
    End Sub

    <Fact>
    Public Sub ComposeToggles_KeepEachWindowsOwnState_CrmOnlyWithTheOption()
        ' While the CRM option is off, ToggleButton2 stays hidden. After it is enabled, one window
        ' gets Track off and CRM on. A second window is then opened and printed, and after it
        ' closes the first window is printed again.
        Dim output As String = outlook.Session("new", "click ToggleButton2", "close",
                                               "click btnSettings", "set chkCRMOption on", "press Apply",
                                               "new", "click ToggleButton1", "click ToggleButton2", "new", "ribbon", "close", "ribbon")
        Assert.Contains("ToggleButton2 is not visible", output)
        Dim ribbons As String() = Regex.Split(output, "ribbon of the compose window:")
        ' The first split part is the second window, which starts at the defaults (Track on, CRM
        ' off) whatever the other window holds.
        Assert.Contains("ToggleButton1 ""Track"" pressed=True", ribbons(1))
        Assert.Contains("ToggleButton2 ""CRM"" pressed=False visible=True", ribbons(1))
        ' The second split part, printed after the other window closed, still keeps its own
        ' clicks.
        Assert.Contains("ToggleButton1 ""Track"" pressed=False", ribbons(2))
        Assert.Contains("ToggleButton2 ""CRM"" pressed=True visible=True", ribbons(2))
    End Sub

    <Fact>
    Public Sub InlineToggles_StartFromTheDefaultsAtEachReply_AndKeepAClick()
        ' Clicking the inline Track off shows pressed=False. The next reply starts again at the
        ' default True, and a fresh click turns it off, so the send leaves the link untouched.
        Dim output As String = outlook.Session("reply", "click ToggleButton1Inline", "ribbon", "close", "reply", "ribbon",
                                               "click ToggleButton1Inline", "to bob@example.org", "body <a href=""https://www.example.com/"">x</a>", "send")
        Dim ribbons As String() = Regex.Split(output, "ribbon of the main window:")
        Assert.Contains("ToggleButton1Inline ""Track"" pressed=False", ribbons(1))
        Assert.Contains("ToggleButton1Inline ""Track"" pressed=True", ribbons(2))
        Assert.Contains("ToggleButton2Inline ""CRM"" pressed=False visible=False", ribbons(2))
        Assert.Equal("<html><head></head><body><a href=""https://www.example.com/"">x</a></body></html>", OutlookFixture.SentBody(output))
    End Sub

    <Fact>
    Public Sub ClosingAWindow_DropsItsWrapper()
        ' The first window after the start is not wrapped; the second is, so its toggle takes the click.
        Dim output As String = outlook.Session("new", "close", "new", "click ToggleButton1", "close", "click btnFeedback", "show")
        ' The click reaches the second window's wrapper, which refreshes the button; the feedback
        ' diagnostics then report no wrappers left after the close.
        Assert.Contains("clicked ToggleButton1 (off)" & vbLf & "invalidated ToggleButton1", output)
        Assert.Contains("Inspector Wrappers: 0", output)
    End Sub

End Class

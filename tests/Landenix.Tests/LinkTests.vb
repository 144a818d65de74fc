''' <summary>The Link Manager (frmLinks with frmFolderMtce and frmLinkMtce) and the Insert Links menu.</summary>
<Collection("Outlook")>
Public Class LinkTests

    ''' <summary>
    ''' The one fixture is shared by every class in the "Outlook" collection, so the
    ''' tracking-service process and its port are common to all of them; each test works in a fresh
    ''' profile from NewHome or Session, so links files never leak between tests.
    ''' </summary>
    Private ReadOnly outlook As OutlookFixture

    Public Sub New(fixture As OutlookFixture)
        outlook = fixture
    End Sub

    <Fact>
    Public Sub WithoutALinksFile_TheMenuOpensTheLinkManager()
        ' A fresh profile has no links file, so the menu holds only the LM-tagged button; clicking
        ' it opens the manager, whose tree already shows the reserved Ignore Links folder.
        Dim output As String = outlook.Session("new", "menu MenuLinks", "click btnAddLinks", "look", "press Close")
        Assert.Contains("btnAddLinks ""Add links in Link Manager"" tag=LM~~~~", output)
        Assert.Contains("dialog [Link Manager] frmLinks", output)
        Assert.Contains("tvwFolders: Ignore Links", output)
    End Sub

    <Fact>
    Public Sub AddedFoldersAndLinks_AreSavedWithABackup_AndFillTheMenu()
        Dim home As String = outlook.NewHome()
        ' One link goes into each place: the new Sales folder, the top level (Insert Links), and
        ' Ignore Links. The script ends by saving and closing the manager, then opening a compose
        ' window and its menu so the output ends with the rebuilt menu.
        Dim output As String = outlook.Run(home, "start", "click btnLinkManager",
            "press New Folder", "set txtName Sales", "press Save",
            "select Sales", "press New Link", "set txtInsertName Shop", "set txtLinkText Our shop", "set cboLink https://shop.example.com/", "press btnSaveClose",
            "select Insert Links", "press New Link", "set txtInsertName Home", "set txtLinkText Home page", "set cboLink https://www.example.com/", "press btnSaveClose",
            "select Ignore Links", "press New Link", "set txtInsertName Intranet", "set cboLink https://intra.example.com/", "press btnSaveClose",
            "press Save", "press Save", "press Close", "new", "menu MenuLinks")
        Dim links As XElement = XElement.Load(OutlookFixture.LinksFile(home))
        ' The top-level link is saved with an empty folder, hence "Home||true", and it comes first
        ' in the file even though it was added after Shop; the link under Ignore Links is stored
        ' with tracklink false.
        Assert.Equal({"Home||true", "Shop|Sales|true", "Intranet|Ignore Links|false"},
                     links...<link>.Select(Function(l) l.<name>.Value & "|" & l.<linkfolder>.Value & "|" & l.<tracklink>.Value))
        ' The pattern needs a space after "userlinks", so it never matches userlinks.xml itself;
        ' exactly one such file means the save left one backup beside it.
        Assert.Single(Directory.GetFiles(Path.GetDirectoryName(OutlookFixture.LinksFile(home)), "userlinks *.xml"))
        ' Control numbers run over links and folders alike, but the LNK tag counts links only: the
        ' folder takes control 2, so Shop is btnAddLinks3 with tag LNK~2~.
        Assert.Contains("btnAddLinks1 ""Home"" tag=LNK~1~ image=16x16", output)
        Assert.Contains("btnMenuFolder2 ""Sales"" tag=GROUP", output)
        Assert.Contains("btnAddLinks3 ""Shop"" tag=LNK~2~ image=16x16", output)
        ' Only the final menu dump is searched, because the manager's own output earlier in the
        ' run does name Intranet.
        Assert.DoesNotContain("""Intranet""", output.Substring(output.LastIndexOf("menu MenuLinks:")))
    End Sub

    <Fact>
    Public Sub FoldersAndLinks_AreRenamedAndDeleted()
        Dim home As String = outlook.NewHome()
        ' The arrays follow WriteLinks' field order, and a short array just leaves out the later
        ' elements: Legacy gets only a name, an address and the folder Old.
        OutlookFixture.WriteLinks(home, {"Home", "https://www.example.com/", ""}, {"Shop", "https://shop.example.com/", "Sales", "Text", "true", "", "", "Shop"}, {"Legacy", "https://old.example.com/", "Old"})
        ' Renaming Sales to Deals, editing Shop's name, deleting folder Old, then deleting Home
        ' leaves one link. The closing Yes answers the prompt raised by Close, and the file check
        ' below shows the changes were kept.
        outlook.Run(home, "start", "click btnLinkManager",
            "select Sales", "press Rename Folder", "set txtName Deals", "press Save",
            "select Shop", "press Edit Link", "set txtInsertName Our shop", "press btnSaveClose",
            "select Old", "press Delete Folder",
            "select Insert Links", "select Home", "press Delete Link", "press Close", "press Yes")
        Dim links As XElement = XElement.Load(OutlookFixture.LinksFile(home))
        ' Legacy disappears together with its folder Old, and Home is deleted outright.
        Assert.Equal({"Our shop|Deals"}, links...<link>.Select(Function(l) l.<name>.Value & "|" & l.<linkfolder>.Value))
    End Sub

    <Fact>
    Public Sub FolderAndLinkChecks_StopASaveWithTheirMessage()
        Dim home As String = outlook.NewHome()
        OutlookFixture.WriteLinks(home, {"Shop", "https://shop.example.com/", "Sales"}, {"Home", "https://www.example.com/", ""})
        ' Each OK dismisses one check message, and Cancel leaves the form without saving. The
        ' folder checks are an empty name, the reserved Ignore Links and the existing Sales. The
        ' link checks are the bare "shop" address, then the corrected address, which duplicates an
        ' existing link.
        Dim output As String = outlook.Run(home, "start", "click btnLinkManager",
            "press New Folder", "press Save", "press OK", "set txtName Ignore Links", "press Save", "press OK",
            "set txtName Sales", "press Save", "press OK", "press Cancel",
            "select Sales", "press New Link", "set txtInsertName Shop 2", "set txtLinkText Shop", "set cboLink shop", "press btnSaveClose", "press OK",
            "set cboLink https://shop.example.com/", "press btnSaveClose", "press OK", "press Cancel",
            "select Insert Links", "press New Link", "set txtInsertName Home 2", "set txtLinkText Home", "set cboLink https://www.example.com/", "press btnSaveClose", "press OK", "press Cancel", "press Close")
        For Each message As String In {"Name must be entered", "Name is reserved.", "Folder already exists.", "Invalid Address format"}
            Assert.Contains("dialog [Ralsarex] " & message, output)
        Next
        ' There are two duplicates: "Shop 2" in Sales and "Home 2" at the top level. Both are
        ' caught although their names differ from the stored ones, because each shares its address
        ' with a link already in the same folder.
        Assert.Equal(2, Regex.Matches(output, "Link already exists in this Folder").Count)
        ' Since every save was refused, the file still holds only the two links written at the
        ' start.
        Assert.Equal(2, XElement.Load(OutlookFixture.LinksFile(home))...<link>.Count())
    End Sub

    <Fact>
    Public Sub InsertLinks_PutsALink_AnImageLink_AndAFoldersLinksIntoTheMessage()
        Dim home As String = outlook.NewHome()
        ' Home carries link text and Logo is an image link with a file and alt text. Shop and
        ' Deals give no text, so their addresses become the visible text.
        OutlookFixture.WriteLinks(home, {"Home", "https://www.example.com/", "", "Text", "true", "", "", "Home page"},
                                  {"Logo", "https://www.example.com/about", "", "Image", "true", "/tmp/logo.png", "Our logo"},
                                  {"Shop", "https://shop.example.com/", "Sales"}, {"Deals", "https://deals.example.com/", "Sales"})
        Dim output As String = outlook.Run(home, "start", "new", "menu MenuLinks", "click btnAddLinks1", "click btnAddLinks2", "click btnAddLinks3", "show")
        ' The third click puts both Sales links in at once, separated by a br, and each shows its
        ' own address because neither has link text.
        Assert.Contains("<body><a href=""https://www.example.com/"">Home page</a><a href=""https://www.example.com/about""><img src=""/tmp/logo.png"" alt=""Our logo""></a>" &
                        "<a href=""https://shop.example.com/"">https://shop.example.com/</a><br><a href=""https://deals.example.com/"">https://deals.example.com/</a></body>", output)
    End Sub

    <Fact>
    Public Sub OnSend_IgnoreLinksStayUntracked_AndTrackLMOnlyTracksOnlyListedLinks()
        Dim home As String = outlook.NewHome()
        OutlookFixture.WriteLinks(home, {"Shop", "https://shop.example.com/", "", "Text", "true"}, {"Intranet", "https://intra.example.com/", "Ignore Links", "Text", "false"})
        ' The body holds three links: Shop, listed and tracked; Intranet, listed under Ignore
        ' Links with tracking off; and a third address that is not listed at all.
        Const Body As String = "body <a href=""https://shop.example.com/"">s</a> <a href=""https://intra.example.com/"">i</a> <a href=""https://news.example.com/"">n</a>"
        Dim output As String = outlook.Run(home, "account pop3 " & OutlookFixture.Sender, "start", "new", "to bob@example.org", Body, "send",
                                           "click btnSettings", "set chkTrackLMOnly on", "press Apply", "new", "to bob@example.org", Body, "send")
        ' Every HTMLBody line is collected in send order, so index 0 is the first send and index 1
        ' the one made after the setting changed.
        Dim sent As String() = Regex.Matches(output, "^HTMLBody: (.*)$", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
        ' Assert.Matches only searches the text. In the first send, both the listed Shop link and
        ' the unlisted link are rewritten to /t/ ids, while Intranet stays as written.
        Assert.Matches("/t/\d+"">s</a> <a href=""https://intra.example.com/"">i</a> <a href=""[^""]*/t/\d+"">n</a>", sent(0))
        ' With chkTrackLMOnly on, only Shop, which is listed in the Link Manager, is rewritten;
        ' the unlisted link now goes out as written.
        Assert.Matches("/t/\d+"">s</a> <a href=""https://intra.example.com/"">i</a> <a href=""https://news.example.com/"">n</a>", sent(1))
    End Sub

End Class

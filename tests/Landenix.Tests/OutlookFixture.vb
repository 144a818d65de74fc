Imports System.Diagnostics

<CollectionDefinition("Outlook")>
Public Class OutlookCollection
    Implements ICollectionFixture(Of OutlookFixture)
End Class

''' <summary>
''' Runs the stand-in host (stubs/Host) with the add-in as a user's Outlook session, each in a profile (HOME) of its
''' own, against the tracking-service stand-in started once on the port that the host's config file names. Every
''' profile has the open-tracking consent given, as a first tracked send after installation asks for it.
''' </summary>
Public Class OutlookFixture
    Implements IDisposable

    Public Const Sender As String = "me@example.com"
    Public Const Crm As String = "crm@crm.example"
    Public Const Service As String = "http://127.0.0.1:8765"

    ' This test assembly sits in tests/Landenix.Tests/bin/CONFIGURATION/net48.
    Private Shared ReadOnly Bin As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
    Private Shared ReadOnly Root As String = Bin.Parent.Parent.Parent.Parent.Parent.FullName

    Private ReadOnly m_Homes As New List(Of String)
    Private ReadOnly m_Profile As String
    Private m_Service As Process

    Public Sub New()
        StartService()
        m_Profile = NewHome()
        Dim output As String = Run(m_Profile, "account pop3 " & Sender, "start", "new", "to bob@example.org", "body <a href=""https://www.example.com/"">x</a>", "send", "press Yes")
        Assert.Contains("dialog [Ralsarex] dlgTrackOpens", output)
    End Sub

    Private Shared Function Program(project As String) As String
        Return Path.Combine(Root, "stubs", project, "bin", Bin.Parent.Name, "net48", project & ".exe")
    End Function

    Public Sub StartService()
        m_Service = Process.Start(New ProcessStartInfo("mono", """" & Program("TrackingService") & """ 8765 " & Sender & " " & Crm) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' It says so once it listens, and ends at once when the port is taken.
        If m_Service.StandardOutput.ReadLine() <> "tracking service on " & Service Then
            Throw New InvalidOperationException("the tracking service did not start: " & m_Service.StandardError.ReadToEnd())
        End If
    End Sub

    Public Sub StopService()
        m_Service.Kill()
        m_Service.WaitForExit()
    End Sub

    ''' <summary>A new profile, with the consent of the first one.</summary>
    Public Function NewHome() As String
        Dim home As String = Path.Combine(Path.GetTempPath(), "landenix-" & Guid.NewGuid().ToString("N"))
        m_Homes.Add(home)
        Directory.CreateDirectory(home)
        If m_Profile IsNot Nothing Then
            For Each file As String In Directory.GetFiles(Path.Combine(m_Profile, ".mono"), "*", SearchOption.AllDirectories)
                Dim target As String = home & file.Substring(m_Profile.Length)
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                IO.File.Copy(file, target)
            Next
        End If
        Return home
    End Function

    ''' <summary>The user's links file of a profile.</summary>
    Public Shared Function LinksFile(home As String) As String
        Return Path.Combine(home, ".config", "Landenix", "userlinks.xml")
    End Function

    ''' <summary>Writes a links file: each link as name, address, folder, type, track flag, image, alt text, text.</summary>
    Public Shared Sub WriteLinks(home As String, ParamArray links As String()())
        Directory.CreateDirectory(Path.GetDirectoryName(LinksFile(home)))
        Dim fields As String() = {"name", "weburl", "linkfolder", "linktype", "tracklink", "imagefilename", "imagealttext", "linktext"}
        Dim xml As XElement = <userdata><userlinks/></userdata>
        For i As Integer = 0 To links.Length - 1
            Dim link As XElement = <link><linkid><%= i + 1 %></linkid></link>
            For f As Integer = 0 To links(i).Length - 1
                link.Add(New XElement(fields(f), links(i)(f)))
            Next
            xml.Element("userlinks").Add(link)
        Next
        xml.Save(LinksFile(home))
    End Sub

    ''' <summary>A session in a new profile with one account, the add-in started.</summary>
    Public Function Session(ParamArray commands As String()) As String
        Return Run(NewHome(), {"account pop3 " & Sender & " Me", "start"}.Concat(commands).ToArray())
    End Function

    ''' <summary>Types the commands into the host and returns what it printed.</summary>
    Public Function Run(home As String, ParamArray commands As String()) As String
        Dim start As New ProcessStartInfo("mono", """" & Program("Host") & """") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        start.EnvironmentVariables("HOME") = home
        Using host As Process = Process.Start(start)
            Dim output As Threading.Tasks.Task(Of String) = host.StandardOutput.ReadToEndAsync()
            host.StandardError.ReadToEndAsync()
            host.StandardInput.Write(String.Join(vbLf, commands) & vbLf)
            host.StandardInput.Close()
            If Not host.WaitForExit(120000) Then host.Kill()
            Assert.DoesNotContain("stuck at:", output.Result)
            Assert.DoesNotContain("error:", output.Result)
            Return output.Result
        End Using
    End Function

    ''' <summary>What came of each send: sent or cancelled.</summary>
    Public Shared Function Results(output As String) As String()
        Return output.Split(ChrW(10)).Where(Function(l) l = "sent" OrElse l = "cancelled").ToArray()
    End Function

    ''' <summary>The message as the last send left it.</summary>
    Public Shared Function SentBody(output As String) As String
        Return Regex.Matches(output, "^HTMLBody: (.*)$", RegexOptions.Multiline).Cast(Of Match)().Last().Groups(1).Value
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        StopService()
        For Each home As String In m_Homes
            Directory.Delete(home, True)
        Next
    End Sub

End Class

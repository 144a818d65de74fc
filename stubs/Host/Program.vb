' Stand-in host: plays Outlook and the VSTO runtime, which no registry here serves, so that the add-in runs as it
' would in Outlook. It loads Landenix.dll as VSTO does, in an application domain of its own whose configuration is
' this program's config file, and then takes what an Outlook user does as typed commands, one a line, from standard
' input (the README lists them). Dialogs that the add-in opens are real windows; press, set, select and look act on
' the one in front, as a user's clicks and typing would.
Imports System.Collections.Concurrent
Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Office.Core
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Outlook = Microsoft.Office.Interop.Outlook

Module Program

    <STAThread()>
    Sub Main()
        Dim setup As New AppDomainSetup With {
            .ApplicationBase = AppDomain.CurrentDomain.BaseDirectory,
            .ConfigurationFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
        AppDomain.CreateDomain("Landenix", Nothing, setup).DoCallBack(AddressOf Run)
    End Sub

    Private Sub Run()
        Dim host As New OutlookHost
        host.Run()
    End Sub

End Module

Friend Class OutlookHost

    Private Shared ReadOnly ns As XNamespace = "http://schemas.microsoft.com/office/2006/01/customui"
    Private Shared ReadOnly DialogVerbs As String() = {"press", "set", "select", "look"}

    Private ReadOnly m_App As New Outlook.Application
    Private ReadOnly m_Commands As New ConcurrentQueue(Of String)
    Private ReadOnly m_Windows As New List(Of Outlook.Inspector)
    Private ReadOnly m_RibbonUI As New RibbonUI
    Private m_Active As Object
    Private m_AddIn As IEntryPoint
    Private m_Ribbon As Object
    Private m_ExplorerUI As XElement
    Private m_ComposeUI As XElement
    Private m_Menu As XElement
    Private m_Depth As Integer
    Private m_Waiting As Date = Date.Now
    Private m_Dialog As Form

    Friend Sub Run()
        m_Active = m_App.ActiveExplorer()
        AddHandler m_App.Inspectors.NewInspector, AddressOf Inspectors_NewInspector
        Dim reader As New Thread(
            Sub()
                Dim line As String = Console.ReadLine()
                While line IsNot Nothing
                    If line.Trim() <> "" AndAlso Not line.TrimStart().StartsWith("#") Then m_Commands.Enqueue(line.Trim())
                    line = Console.ReadLine()
                End While
                m_Commands.Enqueue("quit")
            End Sub) With {.IsBackground = True}
        reader.Start()
        NewTimer()
        Application.Run()
    End Sub

#Region "Command loop"

    ' Commands run from timer ticks, so that they also run inside the modal loop of a dialog that an earlier command
    ' opened. Each command under way has a timer of its own: only the innermost one takes the next command.
    Private Function NewTimer() As System.Windows.Forms.Timer
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 20, .Tag = m_Depth}
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
        Return timer
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        If CInt(CType(sender, System.Windows.Forms.Timer).Tag) <> m_Depth Then Return
        Dim dialog As Form = TopDialog()
        If dialog IsNot Nothing AndAlso dialog IsNot m_Dialog Then Console.WriteLine("dialog " & Describe(dialog))
        m_Dialog = dialog

        Dim line As String = Nothing
        If Not m_Commands.TryPeek(line) Then
            m_Waiting = Date.Now
            Return
        End If
        ' A dialog command waits for a dialog; any other command for the commands before it to end.
        Dim verb As String = line.Split(" "c)(0).ToLower()
        If Not If(DialogVerbs.Contains(verb), dialog IsNot Nothing, m_Depth = 0 AndAlso dialog Is Nothing) Then
            If Console.IsInputRedirected AndAlso (Date.Now - m_Waiting).TotalSeconds > 20 Then
                Console.WriteLine("stuck at: " & line & If(dialog Is Nothing, " (no dialog open)", " (dialog open: " & dialog.Text & ")"))
                Environment.Exit(2)
            End If
            Return
        End If

        m_Commands.TryDequeue(line)
        Console.WriteLine("> " & line)
        m_Depth += 1
        Dim inner As System.Windows.Forms.Timer = NewTimer()
        Try
            Execute(line, dialog)
        Catch ex As Exception
            If TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then ex = ex.InnerException
            Console.WriteLine("error: " & ex.Message)
        Finally
            inner.Dispose()
            m_Depth -= 1
            m_Waiting = Date.Now
        End Try
    End Sub

    Private Sub Execute(line As String, dialog As Form)
        Dim parts As String() = line.Split(New Char() {" "c}, 2)
        Dim rest As String = If(parts.Length > 1, parts(1), "")
        Select Case parts(0).ToLower()
            Case "account" : AddAccount(rest)
            Case "start" : Start()
            Case "ribbon" : ShowRibbon()
            Case "click" : ClickControl(rest)
            Case "menu" : OpenMenu(rest)
            Case "new" : CType(m_App.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem).Display()
            Case "reply"
                m_Active = m_App.ActiveExplorer()
                m_App.ActiveExplorer().ShowInlineResponse(m_App.CreateItem(Outlook.OlItemType.olMailItem))
                Console.WriteLine("inline reply opened")
            Case "to" : ActiveMessage().To = rest
            Case "subject" : ActiveMessage().Subject = rest
            Case "body" : ActiveMessage().HTMLBody = "<html><head></head><body>" & rest & "</body></html>"
            Case "show" : ShowMessage(ActiveMessage())
            Case "send" : Send()
            Case "close" : CloseWindow()
            Case "quit" : Quit()
            Case "look" : Look(dialog)
            Case "press" : Press(dialog, rest)
            Case "set" : SetValue(dialog, rest)
            Case "select" : SelectItem(dialog, rest)
            Case Else : Console.WriteLine("unknown command: " & line)
        End Select
    End Sub

#End Region

#Region "Outlook"

    Private Sub AddAccount(args As String)
        Dim parts As String() = args.Split(New Char() {" "c}, 3)
        Dim type As Outlook.OlAccountType
        Select Case parts(0).ToLower()
            Case "exchange" : type = Outlook.OlAccountType.olExchange
            Case "imap" : type = Outlook.OlAccountType.olImap
            Case "pop3" : type = Outlook.OlAccountType.olPop3
            Case "http" : type = Outlook.OlAccountType.olHttp
            Case Else : type = Outlook.OlAccountType.olOther
        End Select
        m_App.Store.Accounts.Add(New Outlook.Account(m_App.Store, type, parts(1), If(parts.Length > 2, parts(2), parts(1))))
        Console.WriteLine("account " & type.ToString() & " " & parts(1))
    End Sub

    ''' <summary>What the VSTO runtime does: create the add-in with a factory, initialize it, load its ribbons.</summary>
    Private Sub Start()
        Dim asm As Assembly = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Landenix.dll"))
        Dim addInType As Type = asm.GetTypes().First(Function(t) t.IsDefined(GetType(StartupObjectAttribute), False))
        ApplyConfiguration(asm)
        m_AddIn = CType(Activator.CreateInstance(addInType, New Microsoft.Office.Tools.Outlook.FactoryImpl, New Services(m_App)), IEntryPoint)
        m_AddIn.Initialize()
        m_AddIn.InitializeDataBindings()
        m_AddIn.FinishInitialization()
        m_Ribbon = m_AddIn.CreateRibbonExtensibilityObject()
        m_ExplorerUI = LoadUI("Microsoft.Outlook.Explorer")
        m_ComposeUI = LoadUI("Microsoft.Outlook.Mail.Compose")
        Console.WriteLine("started " & asm.GetName().Name & " " & asm.GetName().Version.ToString())
    End Sub

    ''' <summary>
    ''' VSTO gives the add-in's domain its configuration file, but Mono's settings provider reads settings only from the
    ''' entry assembly's config file, which this domain has none of. So the host hands the values of its own config
    ''' file to the add-in's settings, as .NET would read them: a user's saved value stays.
    ''' </summary>
    Private Shared Sub ApplyConfiguration(asm As Assembly)
        Dim settingsType As Type = asm.GetTypes().First(Function(t) GetType(ApplicationSettingsBase).IsAssignableFrom(t))
        Dim settings As ApplicationSettingsBase = settingsType.GetProperty("Default", BindingFlags.Static Or BindingFlags.Public).GetValue(Nothing)
        For Each group As String In {"applicationSettings", "userSettings"}
            Dim section As ClientSettingsSection = ConfigurationManager.GetSection(group & "/" & settingsType.FullName)
            If section Is Nothing Then Continue For
            For Each setting As SettingElement In section.Settings
                Dim loaded As Object = settings(setting.Name) ' so that PropertyValues tells whether it is the default
                If group = "applicationSettings" OrElse settings.PropertyValues(setting.Name).UsingDefaultValue Then
                    settings(setting.Name) = setting.Value.ValueXml.InnerText
                End If
            Next
        Next
    End Sub

    Private Sub Inspectors_NewInspector(inspector As Outlook.Inspector)
        m_Windows.Add(inspector)
        Dim events As Outlook.InspectorEvents_10_Event = inspector
        AddHandler events.Activate, Sub() m_Active = inspector
        AddHandler events.Close, Sub() Window_Close(inspector)
        Console.WriteLine("window opened: " & m_Windows.Count & " open")
    End Sub

    Private Sub Window_Close(inspector As Outlook.Inspector)
        m_Windows.Remove(inspector)
        Console.WriteLine("window closed: " & m_Windows.Count & " open")
        If m_Active Is inspector Then
            m_Active = m_App.ActiveExplorer()
            If m_Windows.Count > 0 Then m_Windows.Last().Activate()
        End If
    End Sub

    Private Function ActiveMessage() As Outlook.MailItem
        If TypeOf m_Active Is Outlook.Inspector Then Return CType(m_Active, Outlook.Inspector).CurrentItem
        If m_App.ActiveExplorer().ActiveInlineResponse Is Nothing Then Throw New InvalidOperationException("no message is open")
        Return m_App.ActiveExplorer().ActiveInlineResponse
    End Function

    Private Sub ShowMessage(mail As Outlook.MailItem)
        For Each type As Outlook.OlMailRecipientType In {Outlook.OlMailRecipientType.olTo, Outlook.OlMailRecipientType.olCC, Outlook.OlMailRecipientType.olBCC}
            Dim names As New List(Of String)
            For Each rec As Outlook.Recipient In mail.Recipients
                If rec.Type = type Then names.Add(rec.Name & If(rec.EntryID = "", " (unresolved)", ""))
            Next
            If names.Count > 0 Then Console.WriteLine(type.ToString().Substring(2) & ": " & String.Join("; ", names))
        Next
        Console.WriteLine("Subject: " & mail.Subject)
        Console.WriteLine("HTMLBody: " & mail.HTMLBody)
    End Sub

    ''' <summary>Outlook's Send: ItemSend, then the window closes unless the send was cancelled.</summary>
    Private Sub Send()
        Dim window As Object = m_Active
        Dim mail As Outlook.MailItem = ActiveMessage()
        mail.Send()
        Console.WriteLine(If(mail.Sent, "sent", "cancelled"))
        ShowMessage(mail)
        If mail.Sent Then CloseWindow(window)
    End Sub

    Private Sub CloseWindow(Optional window As Object = Nothing)
        If window Is Nothing Then window = m_Active
        If TypeOf window Is Outlook.Inspector Then
            CType(window, Outlook.Inspector).Close(Outlook.OlInspectorClose.olDiscard)
        ElseIf m_App.ActiveExplorer().ActiveInlineResponse IsNot Nothing Then
            m_App.ActiveExplorer().ShowInlineResponse(Nothing)
            Console.WriteLine("inline reply closed")
        End If
    End Sub

    Private Sub Quit()
        m_App.ActiveExplorer().Close()
        If m_AddIn IsNot Nothing Then m_AddIn.OnShutdown()
        Console.WriteLine("quit")
        Environment.Exit(0)
    End Sub

#End Region

#Region "Ribbon"

    ''' <summary>Gets a ribbon's XML and calls its onLoad with the ribbon UI.</summary>
    Private Function LoadUI(ribbonID As String) As XElement
        Dim ui As XElement = XElement.Parse(CType(m_Ribbon, IRibbonExtensibility).GetCustomUI(ribbonID))
        Callback(ui.Attribute("onLoad").Value, m_RibbonUI)
        Console.WriteLine("ribbon loaded: " & ribbonID)
        Return ui
    End Function

    ''' <summary>Office finds a callback by its name on the object that GetCustomUI came from.</summary>
    Private Function Callback(name As String, ParamArray args As Object()) As Object
        Return m_Ribbon.GetType().GetMethod(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase).Invoke(m_Ribbon, args)
    End Function

    ''' <summary>The controls the active window shows: the inline response's tab only while one is open.</summary>
    Private Function Controls() As IEnumerable(Of XElement)
        If TypeOf m_Active Is Outlook.Inspector Then Return Controls(m_ComposeUI)
        Return Controls(m_ExplorerUI).Where(Function(el) m_App.ActiveExplorer().ActiveInlineResponse IsNot Nothing OrElse Not el.Ancestors(ns + "contextualTabs").Any())
    End Function

    Private Shared Function Controls(ui As XElement) As IEnumerable(Of XElement)
        Return ui.Descendants().Where(Function(el) el.Attribute("id") IsNot Nothing AndAlso {"button", "toggleButton", "menu", "dynamicMenu"}.Contains(el.Name.LocalName))
    End Function

    Private Function Describe(el As XElement) As String
        Dim control As New RibbonControl(el, m_Active)
        Dim text As String = Space(2 * (el.Ancestors(ns + "menu").Count() + 1)) & control.Id & " """ & CStr(el.Attribute("label")) & """"
        If el.Attribute("tag") IsNot Nothing Then text &= " tag=" & control.Tag
        ' Only getPressed, getVisible and getImage are called, and the label comes from the fixed
        ' label attribute. A getLabel or getEnabled callback is never read here, unlike Office,
        ' which calls each get callback a shown control declares.
        For Each getter As String In {"getPressed", "getVisible", "getImage"}
            If el.Attribute(getter) Is Nothing Then Continue For
            Dim value As Object = Callback(el.Attribute(getter).Value, control)
            If TypeOf value Is Image Then value = CType(value, Image).Width & "x" & CType(value, Image).Height
            text &= " " & getter.Substring(3).ToLower() & "=" & value.ToString()
        Next
        Return text
    End Function

    Private Sub ShowRibbon()
        Console.WriteLine("ribbon of the " & If(TypeOf m_Active Is Outlook.Inspector, "compose window", "main window") & ":")
        For Each el As XElement In Controls()
            Console.WriteLine(Describe(el))
        Next
    End Sub

    Private Function FindControl(id As String) As XElement
        Dim el As XElement = Controls().FirstOrDefault(Function(c) c.Attribute("id").Value = id)
        If el Is Nothing AndAlso m_Menu IsNot Nothing Then el = Controls(m_Menu).FirstOrDefault(Function(c) c.Attribute("id").Value = id)
        If el Is Nothing Then Throw New ArgumentException("no control " & id & " here")
        Return el
    End Function

    Private Function IsVisible(el As XElement, control As RibbonControl) As Boolean
        Return el.Attribute("getVisible") Is Nothing OrElse CBool(Callback(el.Attribute("getVisible").Value, control))
    End Function

    ''' <summary>A button's onAction; a toggle button flips and its onAction gets the new state.</summary>
    Private Sub ClickControl(id As String)
        Dim el As XElement = FindControl(id)
        Dim control As New RibbonControl(el, m_Active)
        If Not IsVisible(el, control) Then
            Console.WriteLine(id & " is not visible")
        ElseIf el.Name.LocalName = "toggleButton" Then
            Dim pressed As Boolean = Not CBool(Callback(el.Attribute("getPressed").Value, control))
            Console.WriteLine("clicked " & id & If(pressed, " (on)", " (off)"))
            Callback(el.Attribute("onAction").Value, control, pressed)
        Else
            Console.WriteLine("clicked " & id)
            Callback(el.Attribute("onAction").Value, control)
        End If
    End Sub

    ''' <summary>Opens a dynamic menu: its getContent, shown as Office would, with each entry's image.</summary>
    Private Sub OpenMenu(id As String)
        Dim el As XElement = FindControl(id)
        ' getContent is called each time the menu opens. Office calls it again only after the
        ' control is invalidated, or on each drop when invalidateContentOnDrop is set.
        m_Menu = XElement.Parse(CStr(Callback(el.Attribute("getContent").Value, New RibbonControl(el, m_Active))))
        Console.WriteLine("menu " & id & ":")
        For Each item As XElement In Controls(m_Menu)
            Console.WriteLine(Describe(item))
        Next
    End Sub

#End Region

#Region "Dialogs"

    ''' <summary>The modal dialog in front that is not closing.</summary>
    Private Shared Function TopDialog() As Form
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None)
    End Function

    Private Shared Function Describe(dialog As Form) As String
        Dim field As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return "[" & dialog.Text & "] " & If(field Is Nothing, dialog.Name, OneLine(CStr(field.GetValue(dialog))))
    End Function

    Private Shared Function OneLine(text As String) As String
        Return String.Join(" | ", text.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim()))
    End Function

    Private Shared Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            For Each grandchild As Control In AllControls(child)
                Yield grandchild
            Next
        Next
    End Function

    ''' <summary>What the dialog shows: its visible fields, check boxes, tree and grid.</summary>
    Private Shared Sub Look(dialog As Form)
        Console.WriteLine("dialog " & Describe(dialog))
        For Each ctl As Control In AllControls(dialog).Where(Function(c) c.Visible)
            If TypeOf ctl Is CheckBox Then
                Console.WriteLine("  " & ctl.Name & " [" & If(CType(ctl, CheckBox).Checked, "x", " ") & "] " & ctl.Text)
            ElseIf TypeOf ctl Is TreeView Then
                For Each node As TreeNode In AllNodes(CType(ctl, TreeView).Nodes)
                    Console.WriteLine("  " & ctl.Name & ": " & Space(2 * node.Level) & node.Text)
                Next
            ElseIf TypeOf ctl Is DataGridView Then
                For Each row As DataGridViewRow In CType(ctl, DataGridView).Rows
                    Console.WriteLine("  " & ctl.Name & ": " & String.Join(" | ", row.Cells.Cast(Of DataGridViewCell)().Where(Function(c) Not TypeOf c.Value Is Image).Select(Function(c) If(c.Value, "").ToString())))
                Next
            ElseIf (TypeOf ctl Is Label OrElse TypeOf ctl Is TextBoxBase OrElse TypeOf ctl Is ComboBox) AndAlso ctl.Text <> "" Then
                Console.WriteLine("  " & ctl.Name & ": " & OneLine(ctl.Text))
            End If
        Next
    End Sub

    Private Shared Iterator Function AllNodes(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        For Each node As TreeNode In nodes
            Yield node
            For Each child As TreeNode In AllNodes(node.Nodes)
                Yield child
            Next
        Next
    End Function

    ''' <summary>Clicks a button, found by its text or name, or any other control by its name.</summary>
    Private Shared Sub Press(dialog As Form, text As String)
        Dim ctl As Control = AllControls(dialog).FirstOrDefault(Function(c) c.Visible AndAlso (c.Name = text OrElse (TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text)))
        If ctl Is Nothing Then Throw New ArgumentException("nothing to press called " & text & " on " & Describe(dialog))
        If TypeOf ctl Is Button Then
            CType(ctl, Button).PerformClick()
        Else
            ClickOn(ctl)
        End If
    End Sub

    Private Shared Sub ClickOn(ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>Types into a field, or clicks a check box until it shows the value (on or off).</summary>
    Private Shared Sub SetValue(dialog As Form, args As String)
        Dim parts As String() = args.Split(New Char() {" "c}, 2)
        Dim ctl As Control = AllControls(dialog).FirstOrDefault(Function(c) c.Visible AndAlso c.Name = parts(0))
        Dim value As String = If(parts.Length > 1, parts(1), "")
        If ctl Is Nothing Then Throw New ArgumentException("no field " & parts(0) & " shown on " & Describe(dialog))
        If TypeOf ctl Is CheckBox Then
            If CType(ctl, CheckBox).Checked <> (value = "on") Then ClickOn(ctl)
        Else
            ctl.Text = value
        End If
    End Sub

    ''' <summary>Selects a tree node by its text, or the grid row that holds the text.</summary>
    Private Shared Sub SelectItem(dialog As Form, text As String)
        For Each tree As TreeView In AllControls(dialog).OfType(Of TreeView)()
            Dim node As TreeNode = AllNodes(tree.Nodes).FirstOrDefault(Function(n) n.Text = text)
            If node IsNot Nothing Then
                tree.SelectedNode = node
                Return
            End If
        Next
        For Each grid As DataGridView In AllControls(dialog).OfType(Of DataGridView)()
            For Each row As DataGridViewRow In grid.Rows
                If row.Cells.Cast(Of DataGridViewCell)().Any(Function(c) Equals(c.Value, text)) Then
                    grid.CurrentCell = row.Cells(0)
                    Return
                End If
            Next
        Next
        Throw New ArgumentException("nothing shows " & text & " on " & Describe(dialog))
    End Sub

#End Region

End Class

''' <summary>The host's services to the add-in: Outlook's Application for its host item.</summary>
Friend Class Services
    Implements IServiceProvider

    Private ReadOnly m_App As Outlook.Application

    Friend Sub New(app As Outlook.Application)
        m_App = app
    End Sub

    Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
        If serviceType Is GetType(Outlook.Application) Then Return m_App
        Return Nothing
    End Function
End Class

''' <summary>Office's ribbon: an invalidated control is read again the next time it is shown.</summary>
Friend Class RibbonUI
    Implements IRibbonUI

    ''' <summary>
    ''' Only writes a line. Nothing is cached here, since every ribbon, menu and click reads its get
    ''' callbacks afresh, unlike Office, which calls the get callbacks of all the add-in's controls
    ''' again after Invalidate.
    ''' </summary>
    Public Sub Invalidate() Implements IRibbonUI.Invalidate
        Console.WriteLine("ribbon invalidated")
    End Sub

    ''' <summary>
    ''' Only writes a line. Describe and ClickControl call getPressed each time anyway, unlike
    ''' Office, which keeps a control's state until InvalidateControl makes it call that control's
    ''' callbacks again.
    ''' </summary>
    Public Sub InvalidateControl(ControlID As String) Implements IRibbonUI.InvalidateControl
        Console.WriteLine("invalidated " & ControlID)
    End Sub
End Class

Friend Class RibbonControl
    Implements IRibbonControl

    Private ReadOnly m_Element As XElement
    Private ReadOnly m_Context As Object

    Friend Sub New(element As XElement, context As Object)
        m_Element = element
        m_Context = context
    End Sub

    Public ReadOnly Property Id As String Implements IRibbonControl.Id
        Get
            Return m_Element.Attribute("id").Value
        End Get
    End Property

    Public ReadOnly Property Context As Object Implements IRibbonControl.Context
        Get
            Return m_Context
        End Get
    End Property

    Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
        Get
            Return CStr(m_Element.Attribute("tag"))
        End Get
    End Property
End Class

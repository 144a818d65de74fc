' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook). Outlook itself is the host and is not
' rebuilt: this keeps accounts, messages and recipients in memory, with only the members that the add-in and the
' stand-in host (stubs/Host) call, under the names and shapes that the real library gives them.
Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlBodyFormat
        olFormatUnspecified = 0
        olFormatPlain = 1
        olFormatHTML = 2
        olFormatRichText = 3
    End Enum

    Public Enum OlImportance
        olImportanceLow = 0
        olImportanceNormal = 1
        olImportanceHigh = 2
    End Enum

    Public Enum OlMailRecipientType
        olOriginator = 0
        olTo = 1
        olCC = 2
        olBCC = 3
    End Enum

    Public Enum OlAccountType
        olExchange = 0
        olImap = 1
        olPop3 = 2
        olHttp = 3
        olOther = 5
    End Enum

    Public Enum OlAddressEntryUserType
        olExchangeUserAddressEntry = 0
        olExchangeRemoteUserAddressEntry = 5
        olSmtpAddressEntry = 30
    End Enum

    Public Enum OlInspectorClose
        olSave = 0
        olDiscard = 1
        olPromptForSave = 2
    End Enum

    ''' <summary>
    ''' The profile's message store as MAPI holds it: the accounts, the saved items and the resolved address entries,
    ''' each under its EntryID. NameSpace.MAPIOBJECT hands it on, and Redemption reads it from there.
    ''' </summary>
    Friend Class Store
        Friend ReadOnly Accounts As New List(Of Account)
        Friend ReadOnly Items As New Dictionary(Of String, MailItem)
        Friend ReadOnly Entries As New Dictionary(Of String, AddressEntry)
        Private m_LastID As Integer

        Friend Function NewEntryID() As String
            m_LastID += 1
            Return "00000000" & m_LastID.ToString("X8")
        End Function

        Friend Function AddEntry(entry As AddressEntry) As String
            Dim id As String = NewEntryID()
            Entries(id) = entry
            Return id
        End Function
    End Class

    Public Class Application
        Public Event ItemSend(Item As Object, ByRef Cancel As Boolean)

        Friend ReadOnly Store As New Store
        Private ReadOnly m_Session As [NameSpace]
        Private ReadOnly m_Inspectors As Inspectors
        Private ReadOnly m_Explorer As Explorer

        Public Sub New()
            m_Session = New [NameSpace](Me)
            m_Inspectors = New Inspectors(Me)
            m_Explorer = New Explorer(Me)
        End Sub

        Public ReadOnly Property Version As String
            Get
                ' A fixed build string, whatever the caller's environment, whereas Outlook's
                ' Version reports the build of the running application.
                Return "15.0.4420.1017"
            End Get
        End Property

        Public ReadOnly Property Session As [NameSpace]
            Get
                Return m_Session
            End Get
        End Property

        Public ReadOnly Property Inspectors As Inspectors
            Get
                Return m_Inspectors
            End Get
        End Property

        Public Function ActiveExplorer() As Explorer
            Return m_Explorer
        End Function

        Public Function CreateItem(ItemType As OlItemType) As Object
            ' ItemType is ignored and every call gives a MailItem, whereas Outlook creates the
            ' kind of item that ItemType names.
            Return New MailItem(Me)
        End Function

        Friend Function RaiseItemSend(item As Object) As Boolean
            Dim cancel As Boolean = False
            RaiseEvent ItemSend(item, cancel)
            Return cancel
        End Function
    End Class

    Public Class [NameSpace]
        Private ReadOnly m_App As Application

        Friend Sub New(app As Application)
            m_App = app
        End Sub

        ''' <summary>The session's MAPI object: here the in-memory store that Redemption reads.</summary>
        Public ReadOnly Property MAPIOBJECT As Object
            Get
                Return m_App.Store
            End Get
        End Property

        Public ReadOnly Property Accounts As Accounts
            Get
                Return New Accounts(m_App.Store.Accounts)
            End Get
        End Property
    End Class

    Public Class Accounts
        Implements IEnumerable

        Private ReadOnly m_List As List(Of Account)

        Friend Sub New(list As List(Of Account))
            m_List = list
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

    Public Class Account
        Private ReadOnly m_Store As Store

        Friend Sub New(store As Store, type As OlAccountType, address As String, name As String)
            m_Store = store
            AccountType = type
            SmtpAddress = address
            DisplayName = name
            UserName = name
        End Sub

        Public ReadOnly Property AccountType As OlAccountType
        Public ReadOnly Property SmtpAddress As String
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property UserName As String

        ''' <summary>The account's owner, as a resolved recipient.</summary>
        Public ReadOnly Property CurrentUser As Recipient
            Get
                Dim rec As New Recipient(m_Store, SmtpAddress)
                rec.Resolve()
                Return rec
            End Get
        End Property
    End Class

    Public Class MailItem
        Private ReadOnly m_App As Application
        Private ReadOnly m_Recipients As Recipients
        Private m_EntryID As String = ""
        Private m_Sent As Boolean
        Friend Inspector As Inspector

        Friend Sub New(app As Application)
            m_App = app
            m_Recipients = New Recipients(app.Store)
            If app.Store.Accounts.Count > 0 Then SendUsingAccount = app.Store.Accounts(0)
        End Sub

        Public Property Subject As String = ""
        Public Property HTMLBody As String = "<html><head></head><body></body></html>"
        Public Property BodyFormat As OlBodyFormat = OlBodyFormat.olFormatHTML
        Public Property Importance As OlImportance = OlImportance.olImportanceNormal
        Public Property SendUsingAccount As Account
        Public Property Sender As AddressEntry

        Public ReadOnly Property Recipients As Recipients
            Get
                Return m_Recipients
            End Get
        End Property

        Public ReadOnly Property EntryID As String
            Get
                Return m_EntryID
            End Get
        End Property

        Public ReadOnly Property Sent As Boolean
            Get
                Return m_Sent
            End Get
        End Property

        ''' <summary>The display names of the To recipients; setting it replaces them and resolves each address.</summary>
        Public Property [To] As String
            Get
                Return String.Join("; ", m_Recipients.OfRecipientType(OlMailRecipientType.olTo).Select(Function(r) r.Name))
            End Get
            Set(value As String)
                m_Recipients.RemoveType(OlMailRecipientType.olTo)
                For Each part As String In value.Split(";"c)
                    If part.Trim() <> "" Then m_Recipients.Add(part.Trim()).Resolve()
                Next
            End Set
        End Property

        ''' <summary>The item's window, opened (and NewInspector raised) when it has none yet.</summary>
        Public ReadOnly Property GetInspector As Inspector
            Get
                If Inspector Is Nothing Then m_App.Inspectors.Add(Me)
                Return Inspector
            End Get
        End Property

        Public Sub Save()
            If m_EntryID = "" Then m_EntryID = m_App.Store.NewEntryID()
            m_App.Store.Items(m_EntryID) = Me
        End Sub

        Public Sub Display(Optional Modal As Object = False)
            ' Modal is ignored and the window is only activated, whereas in Outlook a True value
            ' keeps the caller waiting until the window closes.
            GetInspector.Activate()
        End Sub

        ''' <summary>Raises ItemSend; unless a handler cancels, the item is saved and marked sent.</summary>
        Public Sub Send()
            If m_App.RaiseItemSend(Me) Then Return
            Save()
            m_Sent = True
        End Sub
    End Class

    Public Class Recipients
        Implements IEnumerable

        Private ReadOnly m_Store As Store
        Private ReadOnly m_List As New List(Of Recipient)

        Friend Sub New(store As Store)
            m_Store = store
        End Sub

        Public Function Add(Name As String) As Recipient
            Dim rec As New Recipient(m_Store, Name)
            m_List.Add(rec)
            Return rec
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        ''' <summary>Takes off the recipient at Index, counted from 1.</summary>
        Public Sub Remove(Index As Integer)
            m_List.RemoveAt(Index - 1)
        End Sub

        Friend Function OfRecipientType(type As OlMailRecipientType) As IEnumerable(Of Recipient)
            Return m_List.Where(Function(r) r.Type = type)
        End Function

        Friend Sub RemoveType(type As OlMailRecipientType)
            m_List.RemoveAll(Function(r) r.Type = type)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

    Public Class Recipient
        Private ReadOnly m_Store As Store
        Private m_EntryID As String = ""

        Friend Sub New(store As Store, name As String)
            m_Store = store
            Me.Name = name
        End Sub

        Public Property Type As Integer = OlMailRecipientType.olTo
        Public ReadOnly Property Name As String

        Public ReadOnly Property Address As String
            Get
                Return If(m_EntryID = "", "", m_Store.Entries(m_EntryID).Address)
            End Get
        End Property

        Public ReadOnly Property EntryID As String
            Get
                Return m_EntryID
            End Get
        End Property

        Public ReadOnly Property PropertyAccessor As PropertyAccessor
            Get
                Return New PropertyAccessor(Me)
            End Get
        End Property

        ''' <summary>An address that holds an @ resolves to an SMTP address entry of the store.</summary>
        Public Function Resolve() As Boolean
            ' Only a name holding an @ resolves, into a new SMTP entry of the store. Outlook also
            ' looks names up in its address books, so a plain display name that would resolve
            ' there stays unresolved in this stub.
            If m_EntryID = "" AndAlso Name.Contains("@") Then
                m_EntryID = m_Store.AddEntry(New AddressEntry(Name, OlAddressEntryUserType.olSmtpAddressEntry))
            End If
            Return m_EntryID <> ""
        End Function
    End Class

    Public Class PropertyAccessor
        Private Const PR_SMTP_ADDRESS As String = "http://schemas.microsoft.com/mapi/proptag/0x39FE001E"
        Private ReadOnly m_Recipient As Recipient

        Friend Sub New(recipient As Recipient)
            m_Recipient = recipient
        End Sub

        Public Function GetProperty(SchemaName As String) As Object
            ' Only the SMTP address tag is known, and every other schema name throws
            ' ArgumentException, whereas Outlook's PropertyAccessor reads any MAPI property the
            ' recipient carries.
            If SchemaName = PR_SMTP_ADDRESS Then Return m_Recipient.Address
            Throw New ArgumentException("Property not found: " & SchemaName)
        End Function
    End Class

    Public Class AddressEntry
        Friend Sub New(address As String, type As OlAddressEntryUserType)
            Me.Address = address
            AddressEntryUserType = type
        End Sub

        Public ReadOnly Property Address As String
        Public ReadOnly Property AddressEntryUserType As OlAddressEntryUserType

        Public Function GetExchangeUser() As ExchangeUser
            If AddressEntryUserType = OlAddressEntryUserType.olSmtpAddressEntry Then Return Nothing
            Return New ExchangeUser(Address)
        End Function
    End Class

    Public Class ExchangeUser
        Friend Sub New(address As String)
            PrimarySmtpAddress = address
        End Sub

        Public ReadOnly Property PrimarySmtpAddress As String
    End Class

    Public Interface InspectorEvents_10_Event
        Event Activate()
        Event Close()
    End Interface

    ''' <summary>A compose window. Its Close and Activate events sit on InspectorEvents_10_Event, as in Outlook.</summary>
    Public Class Inspector
        Implements InspectorEvents_10_Event

        Private Event ActivateEvent() Implements InspectorEvents_10_Event.Activate
        Private Event CloseEvent() Implements InspectorEvents_10_Event.Close

        Private ReadOnly m_App As Application
        Private ReadOnly m_Item As MailItem

        Friend Sub New(app As Application, item As MailItem)
            m_App = app
            m_Item = item
        End Sub

        Public ReadOnly Property CurrentItem As Object
            Get
                Return m_Item
            End Get
        End Property

        ''' <summary>Brings the window to the front.</summary>
        Public Sub Activate()
            RaiseEvent ActivateEvent()
        End Sub

        Public Sub Close(SaveMode As OlInspectorClose)
            ' olPromptForSave asks nothing in this stub and acts like olDiscard, whereas Outlook
            ' asks the user whether to save a changed item.
            If SaveMode = OlInspectorClose.olSave Then m_Item.Save()
            m_App.Inspectors.Remove(Me)
            m_Item.Inspector = Nothing
            RaiseEvent CloseEvent()
        End Sub
    End Class

    Public Class Inspectors
        Public Event NewInspector(Inspector As Inspector)

        Private ReadOnly m_App As Application
        Friend ReadOnly Open As New List(Of Inspector)

        Friend Sub New(app As Application)
            m_App = app
        End Sub

        Public Function Add(Item As Object) As Inspector
            Dim insp As New Inspector(m_App, Item)
            ' Item must be a MailItem in this stub, or DirectCast throws InvalidCastException,
            ' whereas Outlook opens an inspector for any kind of item.
            DirectCast(Item, MailItem).Inspector = insp
            Open.Add(insp)
            RaiseEvent NewInspector(insp)
            Return insp
        End Function

        Friend Sub Remove(insp As Inspector)
            Open.Remove(insp)
        End Sub
    End Class

    Public Interface ExplorerEvents_10_Event
        Event Close()
        Event InlineResponse(Item As Object)
    End Interface

    ''' <summary>The main window. Its Close and InlineResponse events sit on ExplorerEvents_10_Event, as in Outlook.</summary>
    Public Class Explorer
        Implements ExplorerEvents_10_Event

        Private Event CloseEvent() Implements ExplorerEvents_10_Event.Close
        Private Event InlineResponseEvent(Item As Object) Implements ExplorerEvents_10_Event.InlineResponse

        Private ReadOnly m_App As Application
        Private m_Inline As Object

        Friend Sub New(app As Application)
            m_App = app
        End Sub

        Public ReadOnly Property Session As [NameSpace]
            Get
                Return m_App.Session
            End Get
        End Property

        Public ReadOnly Property ActiveInlineResponse As Object
            Get
                Return m_Inline
            End Get
        End Property

        ''' <summary>Opens an inline response in the reading pane (Nothing ends it).</summary>
        Friend Sub ShowInlineResponse(item As Object)
            m_Inline = item
            If item IsNot Nothing Then RaiseEvent InlineResponseEvent(item)
        End Sub

        Public Sub Close()
            RaiseEvent CloseEvent()
        End Sub
    End Class

    ''' <summary>Declared by the add-in, never filled: the type alone is needed.</summary>
    Public Class Explorers
    End Class

End Namespace

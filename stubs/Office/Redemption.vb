' Stand-in for Redemption (the RDO library that the add-in reaches through CreateObject("Redemption.RDOSession")).
' It reads the Outlook stand-in's store through the MAPIOBJECT it is given: the accounts, the saved messages and
' the resolved address entries. Only the members that the add-in calls.
Imports Microsoft.Office.Interop.Outlook

Namespace Redemption

    Public Enum rdoAccountType
        atMAPI = 0
        atPOP3 = 1
        atIMAP = 2
        atHTTP = 3
        atExchange = 4
        atOther = 5
    End Enum

    Public Class RDOSession
        Private m_Store As Store

        ''' <summary>Outlook's MAPI session, shared so that no logon of its own is needed.</summary>
        Public Property MAPIOBJECT As Object
            Get
                Return m_Store
            End Get
            Set(value As Object)
                m_Store = DirectCast(value, Store)
            End Set
        End Property

        ''' <summary>The owner of the default account.</summary>
        Public ReadOnly Property CurrentUser As RDOAddressEntry
            Get
                ' Built from the first account's SMTP address, or an entry with an empty address
                ' when the store has no accounts, rather than from the logged-on user of the MAPI
                ' session as in Redemption.
                If m_Store.Accounts.Count = 0 Then Return New RDOAddressEntry("")
                Return New RDOAddressEntry(m_Store.Accounts(0).SmtpAddress)
            End Get
        End Property

        Public Function GetMessageFromID(EntryIDMessage As String) As RDOMail
            Return New RDOMail(m_Store.Items(EntryIDMessage))
        End Function

        Public Function GetAddressEntryFromID(EntryID As String) As RDOAddressEntry
            Return New RDOAddressEntry(m_Store.Entries(EntryID).Address)
        End Function
    End Class

    Public Class RDOMail
        Private ReadOnly m_Item As MailItem

        Friend Sub New(item As MailItem)
            m_Item = item
        End Sub

        ''' <summary>The account the message is sent with, as its own kind of RDO account.</summary>
        Public ReadOnly Property Account As RDOAccount
            Get
                Dim acct As Account = m_Item.SendUsingAccount
                If acct Is Nothing Then Return Nothing
                Select Case acct.AccountType
                    Case OlAccountType.olPop3 : Return New RDOPOP3Account(acct)
                    Case OlAccountType.olImap : Return New RDOIMAPAccount(acct)
                    Case OlAccountType.olHttp : Return New RDOHTTPAccount(acct)
                    Case OlAccountType.olExchange : Return New RDOExchangeAccount(acct)
                    Case Else : Return New RDOMAPIAccount(acct)
                End Select
            End Get
        End Property
    End Class

    Public Class RDOAddressEntry
        Friend Sub New(address As String)
            SMTPAddress = address
        End Sub

        Public ReadOnly Property SMTPAddress As String
    End Class

    Public MustInherit Class RDOAccount
        Protected ReadOnly Account As Account

        Protected Sub New(acct As Account, type As rdoAccountType)
            Account = acct
            AccountType = type
        End Sub

        Public ReadOnly Property AccountType As rdoAccountType

        Public ReadOnly Property AccountTypeStr As String
            Get
                Return AccountType.ToString().Substring(2)
            End Get
        End Property
    End Class

    Public Class RDOPOP3Account
        Inherits RDOAccount

        Friend Sub New(acct As Account)
            MyBase.New(acct, rdoAccountType.atPOP3)
        End Sub

        Public ReadOnly Property SMTPAddress As String
            Get
                Return Account.SmtpAddress
            End Get
        End Property
    End Class

    Public Class RDOIMAPAccount
        Inherits RDOAccount

        Friend Sub New(acct As Account)
            MyBase.New(acct, rdoAccountType.atIMAP)
        End Sub

        Public ReadOnly Property SMTPAddress As String
            Get
                Return Account.SmtpAddress
            End Get
        End Property
    End Class

    Public Class RDOHTTPAccount
        Inherits RDOAccount

        Friend Sub New(acct As Account)
            MyBase.New(acct, rdoAccountType.atHTTP)
        End Sub

        Public ReadOnly Property SMTPAddress As String
            Get
                Return Account.SmtpAddress
            End Get
        End Property
    End Class

    Public Class RDOExchangeAccount
        Inherits RDOAccount

        Friend Sub New(acct As Account)
            MyBase.New(acct, rdoAccountType.atExchange)
        End Sub

        Public ReadOnly Property User As RDOAddressEntry
            Get
                Return New RDOAddressEntry(Account.SmtpAddress)
            End Get
        End Property
    End Class

    Public Class RDOMAPIAccount
        Inherits RDOAccount

        Friend Sub New(acct As Account)
            MyBase.New(acct, rdoAccountType.atOther)
        End Sub

        Public ReadOnly Property CurrentUser As RDOAddressEntry
            Get
                Return New RDOAddressEntry(Account.SmtpAddress)
            End Get
        End Property
    End Class

    ''' <summary>Declared by the add-in, never filled: the type alone is needed.</summary>
End Namespace

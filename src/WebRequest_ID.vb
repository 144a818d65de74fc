Imports System.Runtime.Serialization

''' <summary>
''' The request that registers a message's links with the tracking service (POST api/send), sent as the JSON that
''' JSONHelper.Serialize makes of it.
''' </summary>
<DataContract()>
Public Class WebRequest_ID

    <DataMember()> Public userEmail As String
    <DataMember()> Public recipients As String
    <DataMember()> Public subject As String
    <DataMember()> Public links As List(Of href)
    <DataMember()> Public appVersion As String
    <DataMember()> Public outlookVersion As String
    <DataMember()> Public crm As Boolean

    Public Sub New(ByVal userEmail As String, ByVal recipients As String, ByVal subject As String, ByVal links As List(Of href), _
                   ByVal appVersion As String, ByVal outlookVersion As String, ByVal crm As Boolean)
        Me.userEmail = userEmail
        Me.recipients = recipients
        Me.subject = subject
        Me.links = links
        Me.appVersion = appVersion
        Me.outlookVersion = outlookVersion
        Me.crm = crm
    End Sub

End Class

''' <summary>
''' One submitted link: its display text and its address.
''' </summary>
<DataContract()>
Public Class href

    <DataMember()> Public text As String
    <DataMember()> Public url As String

    Public Sub New(ByVal text As String, ByVal url As String)
        Me.text = text
        Me.url = url
    End Sub

End Class

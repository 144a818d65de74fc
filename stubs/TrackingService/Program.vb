' Stand-in for the tracking web service that the add-in registers a message's links with. It listens on 127.0.0.1
' and answers only what Send_WebRequest asks, POST /api/send with the form field data (URL-encoded JSON of
' WebRequest_ID), with the JSON of WebResponse_ID, computed from the request:
'   TrackingService PORT SENDERS [CRM]      SENDERS, CRM: addresses separated by commas
' A sender it was started with gets status 100, a tracked address for each link (an id it assigns and keeps) and
' a pixel address, and the CRM addresses when the request asks for CRM; any other sender a status saying why not.
Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.Web

Module Program

    Private m_Base As String
    Private m_Senders As String()
    Private m_Crm As List(Of String)
    Private ReadOnly m_Links As New Dictionary(Of String, String)
    Private m_Messages As Integer

    Sub Main(args As String())
        m_Base = "http://127.0.0.1:" & args(0)
        m_Senders = args(1).Split(","c)
        m_Crm = If(args.Length > 2, args(2).Split(","c).ToList(), New List(Of String))
        Dim listener As New HttpListener
        listener.Prefixes.Add(m_Base & "/")
        listener.Start()
        Console.WriteLine("tracking service on " & m_Base)
        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        End While
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        If context.Request.HttpMethod <> "POST" OrElse context.Request.Url.AbsolutePath <> "/api/send" Then
            context.Response.StatusCode = 404
            Return
        End If
        Dim form As String
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            form = reader.ReadToEnd()
        End Using
        Dim request As SendRequest
        Using json As New MemoryStream(Encoding.UTF8.GetBytes(HttpUtility.ParseQueryString(form)("data")))
            request = CType(New DataContractJsonSerializer(GetType(SendRequest)).ReadObject(json), SendRequest)
        End Using

        Dim response As New SendResponse With {.base_url = m_Base}
        If m_Senders.Contains(request.userEmail, StringComparer.OrdinalIgnoreCase) Then
            m_Messages += 1
            response.status = 100
            response.hrefID = request.links.Select(Function(link) Track(link.url)).ToList()
            response.emailPixel = m_Base & "/p/" & m_Messages
            If request.crm Then response.crm = m_Crm
        Else
            response.status = 401
            response.msg = "Unknown sender"
            response.level = "2"
            response.verbiage = "The sender " & request.userEmail & " has no account with the tracking service, so the links of this message cannot be tracked."
        End If
        Console.WriteLine("send from " & request.userEmail & " to " & request.recipients & ": " & request.links.Count & " links, crm " & request.crm & " -> status " & response.status)

        Using body As New MemoryStream
            Dim serializer As New DataContractJsonSerializer(GetType(SendResponse))
            serializer.WriteObject(body, response)
            context.Response.ContentType = "application/json; charset=utf-8"
            context.Response.OutputStream.Write(body.ToArray(), 0, CInt(body.Length))
        End Using
    End Sub

    ''' <summary>A link's tracked address: the service's address and the id it keeps the link under.</summary>
    Private Function Track(url As String) As String
        Dim id As String = (m_Links.Count + 1).ToString()
        m_Links(id) = url
        Return m_Base & "/t/" & id
    End Function

End Module

<DataContract()>
Public Class SendRequest
    <DataMember()> Public userEmail As String
    <DataMember()> Public recipients As String
    <DataMember()> Public subject As String
    <DataMember()> Public links As List(Of Link)
    <DataMember()> Public appVersion As String
    <DataMember()> Public outlookVersion As String
    <DataMember()> Public crm As Boolean
End Class

<DataContract()>
Public Class Link
    <DataMember()> Public text As String
    <DataMember()> Public url As String
End Class

<DataContract()>
Public Class SendResponse
    <DataMember()> Public status As Integer
    <DataMember()> Public upgrade_level As Integer
    <DataMember()> Public msg As String
    <DataMember()> Public level As String
    <DataMember()> Public verbiage As String
    <DataMember()> Public base_url As String
    <DataMember()> Public crm As List(Of String)
    <DataMember()> Public hrefID As List(Of String)
    <DataMember()> Public emailPixel As String
End Class

' Converts objects to and from JSON with DataContractJsonSerializer, and defines lstOptions, a
' plain holder for one link entry's settings. Serialize produces URL-encoded UTF-8 JSON.
' Deserialize reads the string it is given as is, so a value from Serialize must be URL-decoded
' before it is passed back in. Both methods send any exception to modErrorHandling.handleError,
' which shows an error dialog, and then return Nothing instead of rethrowing.
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.IO
Imports System.Web

Public Class JSONHelper 

    Public Shared Function Serialize(Of T)(ByVal obj As T) As String

        Try
            ' The serializer is built for the runtime type of obj rather than for T, so a derived
            ' instance is written with its own members. A Nothing obj throws here and ends in the
            ' Catch, which returns Nothing.
            Dim serializer As New DataContractJsonSerializer(obj.[GetType]())
            Dim stream As New MemoryStream()
            serializer.WriteObject(stream, obj)
            Dim returnValue As String = Encoding.UTF8.GetString(stream.ToArray())
            stream.Dispose()

            If returnValue Is Nothing Then
                MsgBox("Serialization returned a null value.", MsgBoxStyle.OkOnly, "Ralsarex")
            Else
                ' URL-encoding lets the JSON sit in a query string or form value; for example
                ' {"a":1} becomes %7b%22a%22%3a1%7d.
                returnValue = HttpUtility.UrlEncode(returnValue)
            End If

            Return returnValue
        Catch ex As Exception
            modErrorHandling.handleError(ex, "JSONHelper", "Serialize", "")
            Return Nothing
        End Try
    End Function

    Public Shared Function Deserialize(Of T)(ByVal pjson As String) As T
        Dim obj As T

        Try

            ' This instance is created only so that GetType can give the serializer its type. If T
            ' has no public parameterless constructor this line throws, and the call returns
            ' Nothing.
            obj = Activator.CreateInstance(Of T)()
            ' The string reaches the serializer as UTF-16 bytes, one of the encodings it detects
            ' when reading.
            Dim stream As New MemoryStream(Encoding.Unicode.GetBytes(pjson))
            Dim serializer As New DataContractJsonSerializer(obj.[GetType]())
            obj = DirectCast(serializer.ReadObject(stream), T)
            stream.Close()
            stream.Dispose()

            If obj Is Nothing Then
                MsgBox("Deserialization returned a null value.", MsgBoxStyle.OkOnly, "Ralsarex")
            End If

            Return obj

        Catch ex As Exception
            modErrorHandling.handleError(ex, "JSONHelper", "Deserialize", pjson.ToString)
            ' For a value type T this returns the type's default value rather than a null
            ' reference.
            Return Nothing
        End Try
    End Function


End Class

''' <summary>
''' Mutable holder for one link entry. The constructor sets every field, and each field is exposed
''' unchanged through a property of similar name; _linkname is exposed as Name.
''' </summary>
Public Class lstOptions

    Private _linkname As String
    Private _linktext As String
    Private _imagefilename As String
    Private _imagealttext As String
    Private _linkid As Integer
    Private _linktype As String
    Private _weburl As String
    Private _linkfolder As String
    Private _tracklink As Boolean

    ''' <summary>
    ''' Arguments are positional and follow a different order from the fields: linktext comes first
    ''' and linkname eighth. Callers must match this signature exactly.
    ''' </summary>
    Sub New(ByVal linktext As String, ByVal linkid As Integer, ByVal weburl As String, _
            ByVal linkfolder As String, ByVal linktype As String, ByVal imagefilename As String, _
            ByVal imagealttext As String, ByVal linkname As String, ByVal tracklink As Boolean)

        _linktext = linktext
        _linkid = linkid
        _weburl = weburl
        _linkfolder = linkfolder
        _linktype = linktype
        _imagefilename = imagefilename
        _imagealttext = imagealttext
        _linkname = linkname
        _tracklink = tracklink
    End Sub

    Property Name() As String
        Get
            Return _linkname
        End Get
        Set(ByVal value As String)
            _linkname = value
        End Set
    End Property

    Property linktext() As String
        Get
            Return _linktext
        End Get
        Set(ByVal value As String)
            _linktext = value
        End Set
    End Property

    Property imagefileName() As String
        Get
            Return _imagefilename
        End Get
        Set(ByVal value As String)
            _imagefilename = value
        End Set
    End Property

    Property imagealttext() As String
        Get
            Return _imagealttext
        End Get
        Set(ByVal value As String)
            _imagealttext = value
        End Set
    End Property

    Property linkid() As Integer
        Get
            Return _linkid
        End Get
        Set(ByVal value As Integer)
            _linkid = value
        End Set
    End Property

    Property linktype() As String
        Get
            Return _linktype
        End Get
        Set(ByVal value As String)
            _linktype = value
        End Set
    End Property

    Property weburl() As String
        Get
            Return _weburl
        End Get
        Set(ByVal value As String)
            _weburl = value
        End Set
    End Property

    Property linkfolder() As String
        Get
            Return _linkfolder
        End Get
        Set(ByVal value As String)
            _linkfolder = value
        End Set
    End Property

    Property tracklink() As Boolean
        Get
            Return _tracklink
        End Get

        Set(ByVal value As Boolean)
            _tracklink = value
        End Set

    End Property

End Class

' STAND-IN for the maker's online licence activation server, which this build cannot reach.
' It ALWAYS refuses: every activation request gets the refusal code 717 that
' DraroFen_License.Perform_Online_Activation parses (its reply is read from character 12 on).
' The server's address is a hidden string (My.Resources.Res092, a token here), so the request
' names that token and WebClient resolves it as a path under the current folder. Start registers
' this stand-in for that address, so the request is answered here; without it the request fails
' and the activation's own error path refuses.
Imports System.IO
Imports System.Net
Imports System.Text

Public NotInheritable Class LicenseServerStandIn
    Implements IWebRequestCreate

    Public Const RefusalCode As Integer = 717

    ''' <summary>
    ''' The addresses it was asked for (they carry the key and the machine code), oldest first.
    ''' </summary>
    Public Shared ReadOnly Requests As New List(Of String)

    Public Shared Sub Start()
        WebRequest.RegisterPrefix(New Uri(Path.GetFullPath(My.Resources.Res092)).AbsoluteUri, New LicenseServerStandIn)
    End Sub

    Private Function Create(ByVal uri As Uri) As WebRequest Implements IWebRequestCreate.Create
        Return New Request(uri)
    End Function

    Private NotInheritable Class Request
        Inherits WebRequest

        Private ReadOnly _uri As Uri
        Private _headers As New WebHeaderCollection

        Public Sub New(ByVal uri As Uri)
            _uri = uri
        End Sub

        Public Overrides Property Method As String = "GET"
        Public Overrides Property Credentials As ICredentials
        Public Overrides Property Proxy As IWebProxy
        Public Overrides Property ContentType As String
        Public Overrides Property ContentLength As Long
        Public Overrides Property Timeout As Integer = 100000

        Public Overrides ReadOnly Property RequestUri As Uri
            Get
                Return _uri
            End Get
        End Property

        Public Overrides Property Headers As WebHeaderCollection
            Get
                Return _headers
            End Get
            Set(ByVal value As WebHeaderCollection)
                _headers = value
            End Set
        End Property

        Public Overrides Function GetResponse() As WebResponse
            SyncLock Requests
                Requests.Add(Uri.UnescapeDataString(_uri.AbsoluteUri))
            End SyncLock
            Return New Reply(_uri, "Activation: " & RefusalCode.ToString())
        End Function
    End Class

    Private NotInheritable Class Reply
        Inherits WebResponse

        Private ReadOnly _uri As Uri
        Private ReadOnly _body As Byte()
        Private ReadOnly _headers As New WebHeaderCollection

        Public Sub New(ByVal uri As Uri, ByVal body As String)
            _uri = uri
            _body = Encoding.ASCII.GetBytes(body)
        End Sub

        Public Overrides Function GetResponseStream() As Stream
            Return New MemoryStream(_body, False)
        End Function

        Public Overrides Property ContentLength As Long
            Get
                Return _body.Length
            End Get
            Set(ByVal value As Long)
            End Set
        End Property

        Public Overrides Property ContentType As String
            Get
                Return "text/plain"
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        Public Overrides ReadOnly Property ResponseUri As Uri
            Get
                Return _uri
            End Get
        End Property

        Public Overrides ReadOnly Property Headers As WebHeaderCollection
            Get
                Return _headers
            End Get
        End Property
    End Class

End Class

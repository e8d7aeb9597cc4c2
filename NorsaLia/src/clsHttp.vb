Imports System.IO
Imports System.Text
Imports System.Net


''' <summary>
''' Wraps one HttpWebRequest at a time for a Connect, Write, Read sequence, and also offers HttpGet
''' and HttpPost helpers that build and send their own request without touching the held one.
''' </summary>
Public Class ClsHttp
    Private m_HttpReq As HttpWebRequest
    Private m_HttpRes As HttpWebResponse
    Private m_ReqStream As Stream
    Private m_ResStream As Stream

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Like the other pass-through properties below, this reads and writes the request made by
    ''' Connect, so Connect must run first or m_HttpReq is Nothing and the access fails.
    ''' </summary>
    Public Property Proxy() As IWebProxy
        Get
            Return m_HttpReq.Proxy
        End Get
        Set(value As IWebProxy)
            m_HttpReq.Proxy = value
        End Set
    End Property

    Public Property Method() As String
        Get
            Return m_HttpReq.Method
        End Get
        Set(value As String)
            m_HttpReq.Method = value
        End Set
    End Property

    Public Property ContentType() As String
        Get
            Return m_HttpReq.ContentType
        End Get
        Set(value As String)
            m_HttpReq.ContentType = value
        End Set
    End Property

    Public Property Headers() As WebHeaderCollection
        Get
            Return m_HttpReq.Headers
        End Get
        Set(value As WebHeaderCollection)
            m_HttpReq.Headers = value
        End Set
    End Property


    ''' <summary>
    ''' SetONVIFHeader changes the request's connection settings through this same object.
    ''' </summary>
    Public ReadOnly Property ServicePoint() As ServicePoint
        Get
            Return m_HttpReq.ServicePoint
        End Get
    End Property

    Public Property KeepAlive() As Boolean
        Get
            Return m_HttpReq.KeepAlive
        End Get
        Set(value As Boolean)
            m_HttpReq.KeepAlive = value
        End Set
    End Property

    ''' <summary>
    ''' Prepares the current request for a SOAP 1.2 POST. The argument becomes the action parameter
    ''' of the content type, so "X" gives "application/soap+xml; charset=utf-8; action=X". Call it
    ''' after Connect and before Write, because headers cannot change once the request stream is
    ''' open.
    ''' </summary>
    Public Sub SetONVIFHeader(contentType As String)
        m_HttpReq.Proxy = Nothing
        m_HttpReq.Method = "POST"
        m_HttpReq.ContentType = "application/soap+xml; charset=utf-8; action=" + contentType
        m_HttpReq.Headers.Add("Accept-Encoding", "gzip, deflate")
        ' The body is sent at once instead of waiting for a 100 Continue reply from the server.
        m_HttpReq.ServicePoint.Expect100Continue = False
        m_HttpReq.KeepAlive = False
    End Sub

    ''' <summary>
    ''' Each call replaces the held request, so properties set on an earlier one are lost and must
    ''' be set again.
    ''' </summary>
    Public Sub Connect(url As String)
        m_HttpReq = HttpWebRequest.Create(url)
    End Sub

    Public Sub Write(data As Byte())
        ' Any exception while writing is caught here and not rethrown.
        Try
            ' ContentLength must be set before GetRequestStream; a 5-byte array gives a length of
            ' 5.
            m_HttpReq.ContentLength = data.Length
            m_ReqStream = m_HttpReq.GetRequestStream()
            m_ReqStream.Write(data, 0, data.Length)
            m_ReqStream.Close()
        Catch ex As Exception

        End Try
    End Sub

    Public Function Read() As String
        Try
            Dim strData As New StringBuilder
            ' GetResponse sends the request even if Write was never called, and the whole body is
            ' read as one string.
            m_HttpRes = m_HttpReq.GetResponse()
            m_ResStream = m_HttpRes.GetResponseStream()
            Dim sr As New StreamReader(m_ResStream)
            strData.Append(sr.ReadToEnd())
            sr.Close()
            m_ResStream.Close()

            Return strData.ToString
        Catch ex As Exception
            ' Any failure, including an HTTP error status that GetResponse raises as a
            ' WebException, returns an empty string, so "" can mean an empty body or an error.
            Return ""
        End Try
    End Function


    Public Function HttpGet(url As String, userAgent As String, host As String, contentType As String, headers As WebHeaderCollection) As String
        ' This setting is on the shared ServicePointManager, so it also applies to other requests
        ' made in the process afterwards.
        ServicePointManager.Expect100Continue = False

        Dim request As HttpWebRequest
        Dim response As HttpWebResponse
        Dim responseStream As Stream
        Dim reader As StreamReader

        request = WebRequest.Create(url)
        request.Method = "GET"
        request.Accept = ""
        ' Redirect responses are returned as they are instead of being followed.
        request.AllowAutoRedirect = False

        ' Assigning the whole collection replaces any headers already on the request, so
        ' UserAgent, Host and ContentType are set after it to keep them.
        If headers IsNot Nothing Then request.Headers = headers
        request.UserAgent = userAgent
        request.Host = host
        request.ContentType = contentType

        ' Unlike Read, errors here are not caught and reach the caller.
        response = request.GetResponse()
        responseStream = response.GetResponseStream()
        reader = New StreamReader(responseStream, System.Text.Encoding.UTF8)

        Dim strSource As String = ""
        strSource = reader.ReadToEnd()
        reader.Close()

        Return strSource
    End Function

    ''' <summary>
    ''' Follows the same steps as HttpGet, but an empty userAgent, host or contentType leaves the
    ''' request default in place, and data is sent as UTF-8.
    ''' </summary>
    Public Function HttpPost(url As String, userAgent As String, host As String, contentType As String, headers As WebHeaderCollection, data As String) As String
        Dim postData As Byte()
        Dim postDataStream As Stream
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse
        Dim responseStream As Stream
        Dim reader As StreamReader

        ServicePointManager.Expect100Continue = False

        request = WebRequest.Create(url)
        request.Method = "POST"
        request.AllowAutoRedirect = False


        If headers IsNot Nothing Then request.Headers = headers
        If userAgent <> "" Then request.UserAgent = userAgent
        If host <> "" Then request.Host = host
        If contentType <> "" Then request.ContentType = contentType

        ' ContentLength uses the byte count, not the character count: "é" is one character but two
        ' UTF-8 bytes.
        postData = Encoding.UTF8.GetBytes(data)
        request.ContentLength = postData.Length
        postDataStream = request.GetRequestStream()
        postDataStream.Write(postData, 0, postData.Length)
        postDataStream.Close()

        response = request.GetResponse()
        responseStream = response.GetResponseStream()
        reader = New StreamReader(responseStream, System.Text.Encoding.UTF8)

        Dim strSource As String = ""
        strSource = reader.ReadToEnd()
        reader.Close()

        Return strSource
    End Function
End Class

Imports System.Net
Imports System.Net.Mail
Imports System.Net.Sockets

Public Class ClsEmail

    ''' <summary>
    ''' SMTP settings fixed at construction and reused by every SendEmail call; m_EMUser serves as
    ''' both the login name and the From address.
    ''' </summary>
    Private m_EMHost As String
    Private m_EMPort As Int32
    Private m_EMUser As String
    Private m_EMPass As String

    Sub New(ByVal host As String, ByVal port As Int32, ByVal user As String, ByVal pass As String)
        m_EMHost = host
        m_EMPort = port
        m_EMUser = user
        m_EMPass = pass
    End Sub

    ''' <summary>
    ''' 发送邮件
    ''' </summary>
    ''' <param name="subject">主题</param>
    ''' <param name="body">内容</param>
    ''' <param name="sender">发送地址</param>
    ''' <param name="sendername">发送者</param>
    ''' <param name="addressees">收件人邮箱列表</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SendEmail(ByVal subject As String, ByVal body As String, ByVal sender As String, ByVal sendername As String, ByVal ParamArray addressees() As String) As Boolean
        ' A new client is built for each call and disposed in the Finally below, so no connection
        ' state carries over between sends.
        Dim sm As New SmtpClient(m_EMHost, m_EMPort)
        sm.UseDefaultCredentials = True
        sm.EnableSsl = True
        sm.Credentials = New NetworkCredential(m_EMUser, m_EMPass)

        Dim msg As New MailMessage()
        msg.Subject = subject
        msg.SubjectEncoding = System.Text.Encoding.GetEncoding("GB2312")
        msg.BodyEncoding = System.Text.Encoding.GetEncoding("GB2312")

        ' The From address is the login account, with sendername as its display name, so the
        ' sender argument plays no part in the message.
        msg.From = New MailAddress(m_EMUser, sendername)
        msg.Priority = MailPriority.High
        msg.IsBodyHtml = True
        msg.Body = body

        ' Null or empty entries are skipped. A malformed entry makes To.Add throw here, before the
        ' Try, so that exception reaches the caller instead of becoming False.
        For Each s As String In addressees
            If Not String.IsNullOrEmpty(s) Then
                msg.To.Add(s)
            End If
        Next

        ' Any failure of Send, including a message left with no recipients, is reported only as
        ' False.
        Try
            sm.Send(msg)
            Return True
        Catch
            Return False
        Finally
            msg.Dispose()
            sm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' 检测邮件是否合法
    ''' </summary>
    ''' <param name="sEmail">邮件地址</param>
    ''' <returns>
    ''' 0--邮件地址不合法
    ''' 1--邮件地址合法，而且存在
    ''' 2--邮件地址合法，但不存在
    ''' 3--连接mail服务器失败
    ''' 4--连接mail服务器失败
    ''' </returns>
    ''' <remarks></remarks>
    Public Function CheckEmail(ByVal sEmail As String) As Long
        Dim oStream As NetworkStream, sMX As String, sRcptAddress As String, sEmailAddress As String
        Dim lResult As String, sSuffix As String, nRet As Long, sEmailUser As String
        Dim aryValid As Object

        sMX = CStr(3)
        sRcptAddress = "<" & sEmail & ">"
        aryValid = sEmail.Split("@"c)
        If sMX = "" Then
            CheckEmail = 4
            Exit Function
        End If

        sSuffix = "sina.com.cn"
        sEmailAddress = "<myIP@" & sSuffix & ">"
        Dim oTCP As New TcpClient()

        Try
            oTCP.SendTimeout = 3000
            oTCP.Connect(sMX, 25)
            oStream = oTCP.GetStream()

            ' Each SMTP command gets exactly one reply, read by SendData. This first read consumes
            ' the server greeting so that later replies line up with their commands; the HELO
            ' reply is read but not checked.
            lResult = GetData(oStream)
            lResult = SendData(oStream, "HELO " & sSuffix & vbCrLf)
            lResult = SendData(oStream, "MAIL FROM: " & sEmailAddress & vbCrLf)
            ' Results are 1 when RCPT TO is accepted, 2 when it is refused, 0 when MAIL FROM is
            ' refused, and 3 for any exception such as a failed connect or a timeout.
            If ValidResponse(lResult) Then
                lResult = SendData(oStream, "RCPT TO: " & sRcptAddress & vbCrLf)
                If ValidResponse(lResult) Then
                    CheckEmail = 1
                Else
                    CheckEmail = 2
                End If
            Else
                SendData(oStream, "QUIT" & vbCrLf)
                oTCP.Close()
                oStream = Nothing
                CheckEmail = 0
            End If
        Catch
            CheckEmail = 3
        Finally
            oTCP.Close()
        End Try
    End Function

    Private Function GetData(ByRef oStream As NetworkStream) As String
        ' The array has upper bound 1024, so it holds 1025 bytes. A single Read takes up to 1024,
        ' so a reply split across packets is read only in part.
        Dim bData(1024) As Byte, sResult As String, nCount As Integer = 0
        GetData = String.Empty
        nCount = oStream.Read(bData, 0, 1024)

        If nCount > 0 Then
            sResult = System.Text.ASCIIEncoding.ASCII.GetString(bData, 0, nCount)
            GetData = sResult
        End If
    End Function

    Private Function SendData(ByRef oStream As NetworkStream, ByVal sToSend As String) As String
        Dim bData() As Byte

        bData = System.Text.ASCIIEncoding.ASCII.GetBytes(sToSend.ToCharArray)
        oStream.Write(bData, 0, bData.Length)
        SendData = GetData(oStream)
    End Function

    Private Function ValidResponse(ByVal sResult As String) As Boolean
        Dim nResponse As Integer

        ' Only the first digit of the reply code counts: "250 OK" gives 2 and passes, while "550
        ' No such user" gives 5 and fails. Replies shorter than two characters fail, and a
        ' non-digit first character makes CInt throw, which CheckEmail turns into 3.
        If sResult.Length > 1 Then
            nResponse = CInt(sResult.Substring(0, 1))
            If nResponse < 3 Then ValidResponse = True
        End If
    End Function

End Class

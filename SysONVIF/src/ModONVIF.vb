Option Explicit On
Imports System.Net.Sockets
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports System.Security
Imports System.Security.Cryptography
Imports System.Xml
Imports NorsaLia
''' <summary>
''' Common module for supporting ONVIF
''' </summary>
Module ModONVIF

  Public Const XML_HEADER As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
  Public Const ONVIF_WSDL_DEVICE As String = "http://www.onvif.org/ver10/device/wsdl"
  Public Const ONVIF_WSDL_MEDIA As String = "http://www.onvif.org/ver10/media/wsdl"
  Public Const ONVIF_WSDL_EVENTS As String = "http://www.onvif.org/ver10/events/wsdl"
  Public Const ONVIF_WSDL_PTZ As String = "http://www.onvif.org/ver20/ptz/wsdl"
  Public Const ONVIF_WSDL_IMAGING As String = "http://www.onvif.org/ver20/imaging/wsdl"
  Public Const ONVIF_WSDL_DEVICEIO As String = "http://www.onvif.org/ver10/deviceIO/wsdl"
  Public Const ONVIF_WSDL_ANALYTISC As String = "http://www.onvif.org/ver20/analytics/wsdl"
  Public Const ONVIF_WSDL_RECORDING As String = "http://www.onvif.org/ver10/recording/wsdl"
  Public Const ONVIF_WSDL_SEARCH As String = "http://www.onvif.org/ver10/search/wsdl"
  Public Const ONVIF_WSDL_REPLAY As String = "http://www.onvif.org/ver10/replay/wsdl"

  Private Const validChars As String = "abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

  ''' <summary>
  ''' Holds the credentials of every login, keyed by login ID. It must be created before any
  ''' function here runs, since they lock or read it without a check.
  ''' </summary>
  Public G_Auths As Dictionary(Of Integer, ClsAuthentication)

  ''' <summary>
  ''' Returns the lowest ID that is not yet a key, so freed IDs are reused; with keys 0, 1 and 3 the
  ''' result is 2. The ID is not added here, so the caller has to insert it.
  ''' </summary>
  Public Function GetNewLoginID() As Integer
    Dim ret As Integer = 0

    SyncLock G_Auths
      Do While G_Auths.ContainsKey(ret)
        ret += 1
      Loop
    End SyncLock

    Return ret
  End Function

  ''' <summary>
  ''' Generate security header.
  ''' </summary>
  ''' <param name="loginID">Login ID</param>
  ''' <returns>security header</returns>
  Public Function GetSecurityHeader(ByVal loginID As Integer)
    ' Item throws KeyNotFoundException when no login holds this ID.
    Dim auth As ClsAuthentication = G_Auths.Item(loginID)
    ' Read once so the digest and the Created element carry the same time. The device rebuilds the
    ' digest from the sent Nonce and Created values, so any mismatch fails authentication.
    Dim createdTime As String = auth.CreatedTime

    Dim requestSOAP As String = "<s:Header xmlns:s=""http://www.w3.org/2003/05/soap-envelope"">"
    requestSOAP += "<wsse:Security xmlns:wsse=""http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd"" xmlns:wsu=""http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-utility-1.0.xsd"">"
    requestSOAP += "<wsse:UsernameToken>"
    requestSOAP += "<wsse:Username>" & auth.Username & "</wsse:Username>"
    requestSOAP += ("<wsse:Password Type=""http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-username-token-profile-1.0#PasswordDigest"">" & GetWSUsernameToken(auth.Nonce, createdTime, auth.Password) & "</wsse:Password>")
    requestSOAP += "<wsse:Nonce>" & auth.Nonce & "</wsse:Nonce>"
    requestSOAP += "<wsu:Created>" & createdTime & "</wsu:Created>"
    requestSOAP += "</wsse:UsernameToken>"
    requestSOAP += "</wsse:Security>"
    requestSOAP += "</s:Header>"

    Return requestSOAP
  End Function

  ''' <summary>
  ''' Get Username Token string.
  ''' </summary>
  ''' <param name="nonceBase64">Base64 string of random number which is generated when connecting ONVIF device.</param>
  ''' <param name="createTime">Created time string.</param>
  ''' <param name="password">Password</param>
  ''' <returns>Base64 string of digest which is made by combining nonce, created time and password, and encrypting them by SHA-1.</returns>
  Public Function GetWSUsernameToken(ByVal nonceBase64 As String, ByVal createTime As String, ByVal password As String)
    Dim nonceBytes As Byte() = NorneTia.ClsUtility.Base64ToBytes(nonceBase64)
    Dim createdTimeBytes As Byte() = NorneTia.ClsUtility.StrToBase64Bytes(createTime)
    Dim passwordBytes As Byte() = NorneTia.ClsUtility.StrToBase64Bytes(password)

    ' The order is nonce, then created time, then password; changing it changes the digest. With
    ' 16, 24 and 8 bytes the buffer is 48 bytes long.
    Dim tokenData(nonceBytes.Length + createdTimeBytes.Length + passwordBytes.Length - 1) As Byte
    Buffer.BlockCopy(nonceBytes, 0, tokenData, 0, nonceBytes.Length)
    Buffer.BlockCopy(createdTimeBytes, 0, tokenData, nonceBytes.Length, createdTimeBytes.Length)
    Buffer.BlockCopy(passwordBytes, 0, tokenData, nonceBytes.Length + createdTimeBytes.Length, passwordBytes.Length)

    Dim hashValue As Byte()
    Dim sha1st As System.Security.Cryptography.SHA1Managed = New System.Security.Cryptography.SHA1Managed()

    ' Compute HashValue
    hashValue = sha1st.ComputeHash(tokenData)
    ' SHA-1 gives 20 bytes, which always encode to 28 Base64 characters.
    Return System.Convert.ToBase64String(hashValue)
  End Function

  ''' <summary>
  ''' Get Nonce string.
  ''' </summary>
  ''' <param name="length">Length of nonce string.</param>
  ''' <returns>Nonce string.</returns>
  Public Function GetNonce(ByVal length As Integer) As String
    Dim res As StringBuilder = New StringBuilder()
    Dim rnd As Random = New Random()
    Dim i As Integer
    ' Picks length characters from validChars. All are ASCII, so each becomes one UTF-8 byte, and
    ' 16 characters encode to 24 Base64 characters.
    For i = 0 To length - 1
      res.Append(validChars(rnd.[Next](0, validChars.Length)))
    Next i

    ' convert res.string to Base64 string
    Return System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(res.ToString()))
  End Function

  ''' <summary>
  ''' Get current UTCDateTime
  ''' </summary>
  ''' <param name="origLocalDateTime">Localtime which is got from server.</param>
  ''' <param name="origUTCDateTime">UTCTime which is got from server.</param>
  ''' <returns>Current UTCDateTime</returns>
  Public Function GetCurrentUTCDateTime(ByVal origLocalDateTime As DateTime, ByVal origUTCDateTime As DateTime) As DateTime
    Try

      ' interval between origLocal and the current local time is added to origUTC
      Dim interval As Long = DateTime.Now.Ticks() - origLocalDateTime.Ticks()

      ' Adds the local time elapsed since the reference pair to the UTC reference. Local 10:00:00
      ' then, UTC 01:00:00 then and local 10:05:00 now give 01:05:00, so the result follows the
      ' server's UTC reading rather than this machine's.
      Return origUTCDateTime.AddTicks(interval)

    Catch ex As ArgumentNullException
      Console.WriteLine("ArgumentNullException: {0}", ex.Message)
      Return origUTCDateTime
    End Try
  End Function

  ''' <summary>
  ''' Get created time string.
  ''' </summary>
  ''' <returns>created time string.</returns>
  Public Function GetCreatedTimeString(ByVal baseDateTime As DateTime) As String
    ' Builds the yyyy-MM-ddTHH:mm:ss.fffZ form used in wsu:Created. The value is written as given
    ' and Z is always appended, so the caller must pass a UTC time.
    Dim sb As StringBuilder = New StringBuilder()

    Dim utcDateTime As DateTime = baseDateTime

    ' The year is not padded, so years below 1000 give fewer than four digits.
    sb.Append(utcDateTime.Year.ToString() & "-")
    sb.Append(utcDateTime.Month.ToString("D2") & "-")
    sb.Append(utcDateTime.Day.ToString("D2") & "T")
    sb.Append(utcDateTime.Hour.ToString("D2") & ":")
    sb.Append(utcDateTime.Minute.ToString("D2") & ":")
    sb.Append(utcDateTime.Second.ToString("D2") & ".")
    ' Milliseconds are padded to three digits, so 7 becomes "007".
    sb.Append(utcDateTime.Millisecond.ToString("D3") & "Z")

    Return sb.ToString()
  End Function

End Module

' Fetches the media profiles of an ONVIF device over SOAP and keeps them in a dictionary keyed by
' profile name. The constructor stores the HTTP client, service address and login ID, creates the
' dictionary and then calls GetProfiles, so profiles are loaded as soon as the object exists.
' GetProfiles builds a GetProfiles envelope whose WS-Security header comes from the login ID,
' sends it, and walks the Envelope, Body, GetProfilesResponse and Profiles nodes to fill
' ProfileStructure values. The default indexer reads from that dictionary.
Imports System.Xml
Imports NorsaLia
Namespace MediaConf
Public Class ClsProfiles

  '*****************************************************
  ' Structures
  '*****************************************************
  Structure VideoSourceConfigurationStructure
    Public Token As String
    Public Name As String
    Public UseCount As Integer
    Public SourceToken As String
    Public Bounds As BoundsStructure
  End Structure

  Structure BoundsStructure
    Public x As Integer
    Public y As Integer
    Public width As Integer
    Public height As Integer
  End Structure

  Structure ProfileStructure
    Public Token As String
    Public Name As String
    Public VideoSourceConfiguration As VideoSourceConfigurationStructure
  End Structure
  '*****************************************************
  ' Private variables
  '*****************************************************
  Private m_Http As ClsHttp
  Private m_SeriveAddress As String
  Private m_Profiles As Dictionary(Of String, ProfileStructure)
  ''' <summary>
  ''' Set from the first VideoSourceConfiguration token that GetProfiles parses. Later profiles do
  ''' not change it while it holds a non-empty value.
  ''' </summary>
  Public Property VideoSourceConfigurationToken As String
  Private m_LoginID As Integer

  Default Public ReadOnly Property Profiles(ByVal profileName As String) As ProfileStructure
    Get
      ' An unknown name does not throw. It returns an empty structure with Nothing strings and
      ' zero numbers.
      If m_Profiles.ContainsKey(profileName) Then
        Return m_Profiles.Item(profileName)
      Else
        Return New ProfileStructure
      End If
    End Get
  End Property

  Public ReadOnly Property LoginID As Integer
    Get
      Return m_LoginID
    End Get
  End Property

  Public Sub New(ByVal http As ClsHttp,
                 ByVal seriveAddress As String,
                 ByVal loginID As Integer)

    m_Http = http
    m_SeriveAddress = seriveAddress
    m_LoginID = loginID
    ' The dictionary must exist before GetProfiles runs, because GetProfiles writes into it.
    m_Profiles = New Dictionary(Of String, ProfileStructure)

    GetProfiles()

  End Sub

  ''' <summary>
  ''' Can be called again to refresh the profiles. Entries are added or replaced by name but never
  ''' removed.
  ''' </summary>
  Public Sub GetProfiles()
    Dim soapMsg As String
    Dim strRet As String

    soapMsg = XML_HEADER
    soapMsg += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"" xmlns:tt=""http://www.onvif.org/ver10/schema"">"
    ' GetSecurityHeader looks up G_Auths by this login ID, so an entry for it must already be
    ' registered.
    soapMsg += GetSecurityHeader(m_LoginID)
    soapMsg += "<s:Body>"
    soapMsg += "<trt:GetProfiles xmlns:trt=""http://www.onvif.org/ver10/media/wsdl""/>"
    soapMsg += "</s:Body>"
    soapMsg += "</s:Envelope>"

    Dim bytesToSend As Byte() = NorneTia.ClsUtility.StrToBase64Bytes(soapMsg)

    ' The client connects first, then gets the SOAP action for the GetProfiles operation, and only
    ' then is the body written.
    m_Http.Connect(m_SeriveAddress)
    m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/media/wsdl/GetProfiles""")
    m_Http.Write(bytesToSend)

    ' Any exception during reading or parsing is swallowed. The dictionary keeps whatever profiles
    ' were stored before the failure.
    Try
      strRet = m_Http.Read()

      ' Parse responsed string
      Dim xmlDoc As XmlDocument = New XmlDocument()
      xmlDoc.LoadXml(strRet)

      For Each xnlEnvelope As XmlNode In xmlDoc.ChildNodes
        ' Names are compared by local name in upper case. This ignores namespace prefixes and
        ' letter case, so s:Envelope and env:envelope both match.
        If UCase(xnlEnvelope.LocalName) = UCase("Envelope") Then
          For Each xnlBody As XmlNode In xnlEnvelope.ChildNodes
            If UCase(xnlBody.LocalName) = UCase("Body") Then
              For Each xnlResponse As XmlNode In xnlBody.ChildNodes
                If UCase(xnlResponse.LocalName) = UCase("GetProfilesResponse") Then
                  For Each xnlProfile As XmlNode In xnlResponse.ChildNodes
                    If UCase(xnlProfile.LocalName) = UCase("Profiles") Then
                      Dim profile As ProfileStructure = New ProfileStructure

                      ' If the token attribute is missing, Attributes returns Nothing and reading
                      ' Value throws. The Catch then ends parsing for all remaining profiles.
                      profile.Token = xnlProfile.Attributes("token").Value
                      For Each xnlProfileChild As XmlNode In xnlProfile.ChildNodes
                        If UCase(xnlProfileChild.LocalName) = UCase("Name") Then
                          profile.Name = xnlProfileChild.InnerText
                        ElseIf UCase(xnlProfileChild.LocalName) = UCase("VideoSourceConfiguration") Then
                          profile.VideoSourceConfiguration.Token = xnlProfileChild.Attributes("token").Value

                          ' Only the first token seen is kept. This relies on document order in
                          ' the response.
                          If String.IsNullOrEmpty(VideoSourceConfigurationToken) Then VideoSourceConfigurationToken = profile.VideoSourceConfiguration.Token

                          For Each xnlConfigChild As XmlNode In xnlProfileChild.ChildNodes
                            If UCase(xnlConfigChild.LocalName) = UCase("Name") Then
                              profile.VideoSourceConfiguration.Name = xnlConfigChild.InnerText
                            ElseIf UCase(xnlConfigChild.LocalName) = UCase("UseCount") Then
                              ' The InnerText string is converted implicitly to Integer.
                              ' Non-numeric text throws and stops the parse.
                              profile.VideoSourceConfiguration.UseCount = xnlConfigChild.InnerText
                            ElseIf UCase(xnlConfigChild.LocalName) = UCase("SourceToken") Then
                              profile.VideoSourceConfiguration.SourceToken = xnlConfigChild.InnerText
                            ElseIf UCase(xnlConfigChild.LocalName) = UCase("Bounds") Then
                              ' Each Bounds attribute is converted to Integer; for example, x="0"
                              ' width="1920" stores 0 and 1920.
                              profile.VideoSourceConfiguration.Bounds.x = xnlConfigChild.Attributes("x").Value
                              profile.VideoSourceConfiguration.Bounds.y = xnlConfigChild.Attributes("y").Value
                              profile.VideoSourceConfiguration.Bounds.width = xnlConfigChild.Attributes("width").Value
                              profile.VideoSourceConfiguration.Bounds.height = xnlConfigChild.Attributes("height").Value
                            ElseIf UCase(xnlConfigChild.LocalName) = UCase("Extension") Then
                            End If
                          Next
                        End If
                      Next

                      ' Profiles are keyed by Name, not by token, so a later profile with the same
                      ' name replaces an earlier one. A profile with no Name element leaves the
                      ' key as Nothing, which makes the dictionary throw.
                      If m_Profiles.ContainsKey(profile.Name) Then
                        m_Profiles(profile.Name) = profile
                      Else
                        m_Profiles.Add(profile.Name, profile)
                      End If
                    End If
                  Next
                End If
              Next
            End If
          Next
        End If
      Next
    Catch ex As Exception
    End Try
  End Sub

End Class
End Namespace

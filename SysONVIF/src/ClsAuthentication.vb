''' <summary>
''' One login's WS-Security credentials, kept in G_Auths under its login id. Nonce is made once per
''' login; CreatedTime follows the device clock read at login (OrigUTCDateTime, OrigLocalDateTime).
''' </summary>
Friend Class ClsAuthentication
    Public Property Username As String
    Public Property Password As String
    Public Property Nonce As String = GetNonce(16)
    Public Property OrigUTCDateTime As DateTime
    Public Property OrigLocalDateTime As DateTime

    Public ReadOnly Property CreatedTime As String
        Get
            Return GetCreatedTimeString(GetCurrentUTCDateTime(OrigLocalDateTime, OrigUTCDateTime))
        End Get
    End Property
End Class

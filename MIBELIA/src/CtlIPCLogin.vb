''' <summary>
''' User name and password of a network camera, in a small box the device list places over its
''' grid.
''' </summary>
Public Class CtlIPCLogin

    Public Property Username As String
        Get
            Return Trim(CTxtUsername.Text)
        End Get
        Set(value As String)
            CTxtUsername.Text = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return Trim(CTxtPassword.Text)
        End Get
        Set(value As String)
            CTxtPassword.Text = value
        End Set
    End Property

End Class

Imports NorsaLia

Namespace MediaConf
    ''' <summary>
    ''' The media service of one device: reads the profiles (for the video source configuration
    ''' token) and then the OSDs on that video source.
    ''' </summary>
    Public Class ClsMediaConf
        Private m_OSD As ClsOSD

        Public ReadOnly Property OSD As ClsOSD
            Get
                Return m_OSD
            End Get
        End Property

        Public Sub New(ByVal http As ClsHttp, ByVal seriveAddress As String, ByVal loginID As Integer)
            Dim profiles As New ClsProfiles(http, seriveAddress, loginID)
            m_OSD = New ClsOSD(http, seriveAddress, loginID, profiles.VideoSourceConfigurationToken)
        End Sub
    End Class
End Namespace

Imports System.Net.NetworkInformation
Imports System.Text

''' <summary>
''' Network helpers and the licence holder shared by the part's classes.
''' </summary>
Public Module ModNetwork

    Public Enum TcpClientModeEnum
        Normal
        Read
    End Enum

    ''' <summary>Created by the first class that checks the licence.</summary>
    Friend G_License As ClsLicense

    Private Const PING_TIMEOUT As Integer = 1000

    ''' <summary>True when the device answers a ping within a second.</summary>
    Public Function CheckDeviceOnline(ip As String) As Boolean
        Try
            Using oPing As New Ping
                Return oPing.Send(ip, PING_TIMEOUT).Status = IPStatus.Success
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function StringToBytes(value As String) As Byte()
        Return Encoding.UTF8.GetBytes(value)
    End Function

    Public Function BytesToString(bytes As Byte()) As String
        Return Encoding.UTF8.GetString(bytes)
    End Function

End Module

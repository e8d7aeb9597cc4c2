Imports System.Text
Imports System.Math
Imports System.Runtime.InteropServices
Imports NorneTia
''' <summary>
''' Wraps one NET_DVR_STDXMLConfig call. The request URL and input XML are copied into unmanaged
''' ANSI buffers, fixed-size output and status buffers are allocated, the results are read back as
''' strings on success, and all four buffers are freed before returning.
''' </summary>
Public Class ClsSTDXMLConfig
    ''' <summary>
    ''' The SDK login handle sent with every request. It is shared by all callers, so set it to a
    ''' valid login ID before calling STDXMLConfig.
    ''' </summary>
    Public Shared Property LoginID As Integer

    Public Shared Function STDXMLConfig(requeestUrl As String, inputXml As String, ByRef outputXml As String, ByRef statusXml As String) As Boolean
        Dim NET_DVR_XML_CONFIG_INPUT As New ClsHCNet.NET_DVR_XML_CONFIG_INPUT

        Dim input_size As Integer = System.Runtime.InteropServices.Marshal.SizeOf(NET_DVR_XML_CONFIG_INPUT)
        NET_DVR_XML_CONFIG_INPUT.dwSize = CUInt(input_size)

        Dim lpRequestLen As UInteger = CType(requeestUrl.Length, UInteger)

        NET_DVR_XML_CONFIG_INPUT.lpRequestUrl = System.Runtime.InteropServices.Marshal.StringToHGlobalAnsi(requeestUrl)
        NET_DVR_XML_CONFIG_INPUT.dwRequestUrlLen = lpRequestLen

        NET_DVR_XML_CONFIG_INPUT.lpInBuffer = System.Runtime.InteropServices.Marshal.StringToHGlobalAnsi(inputXml)
        ' The size is the Encoding.Default byte count, not the character count of the string. For
        ' example, an input of 10 ASCII characters gives 10.
        NET_DVR_XML_CONFIG_INPUT.dwInBufferSize = CUInt(Encoding.Default.GetByteCount(inputXml))

        Dim NET_DVR_XML_CONFIG_OUTPUT As New ClsHCNet.NET_DVR_XML_CONFIG_OUTPUT
        NET_DVR_XML_CONFIG_OUTPUT.dwSize = Convert.ToUInt32(Truncate(System.Runtime.InteropServices.Marshal.SizeOf(NET_DVR_XML_CONFIG_INPUT)))

        ' The output buffer is 3 * 1024 * 1024 = 3,145,728 bytes and the status buffer 16 * 1024 =
        ' 16,384 bytes. The sizes passed to the SDK match these allocations.
        NET_DVR_XML_CONFIG_OUTPUT.lpOutBuffer = System.Runtime.InteropServices.Marshal.AllocHGlobal(3 * 1024 * 1024)  '3M
        NET_DVR_XML_CONFIG_OUTPUT.dwOutBufferSize = 3 * 1024 * 1024

        NET_DVR_XML_CONFIG_OUTPUT.lpStatusBuffer = System.Runtime.InteropServices.Marshal.AllocHGlobal(16 * 1024) '16k
        NET_DVR_XML_CONFIG_OUTPUT.dwStatusSize = 16 * 1024

        ' outputXml and statusXml are assigned only when the call returns True. On failure the
        ' ByRef arguments keep whatever the caller passed in.
        Dim iRet = ClsHCNet.NET_DVR_STDXMLConfig(LoginID, NET_DVR_XML_CONFIG_INPUT, NET_DVR_XML_CONFIG_OUTPUT)
        If iRet Then
            ' PtrToStringAnsi reads up to the first null byte. The ASCII round trip then turns
            ' every non-ASCII character into '?'.
            outputXml = System.Text.Encoding.ASCII.GetString(System.Text.Encoding.ASCII.GetBytes(System.Runtime.InteropServices.Marshal.PtrToStringAnsi(NET_DVR_XML_CONFIG_OUTPUT.lpOutBuffer)))

            statusXml = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(NET_DVR_XML_CONFIG_OUTPUT.lpStatusBuffer)
        End If

        ' All four buffers are freed on both paths, after the strings have been copied out. The
        ' results must be read before this point.
        System.Runtime.InteropServices.Marshal.FreeHGlobal(NET_DVR_XML_CONFIG_INPUT.lpRequestUrl)
        System.Runtime.InteropServices.Marshal.FreeHGlobal(NET_DVR_XML_CONFIG_INPUT.lpInBuffer)
        System.Runtime.InteropServices.Marshal.FreeHGlobal(NET_DVR_XML_CONFIG_OUTPUT.lpOutBuffer)
        System.Runtime.InteropServices.Marshal.FreeHGlobal(NET_DVR_XML_CONFIG_OUTPUT.lpStatusBuffer)
        Return iRet
    End Function
End Class


''' <summary>
''' Keeps in-memory copies of dt_users and of the not-yet-uploaded rows of dt_user_acts, loaded
''' through G_DBWorker. AddUser and DeleteUser write to the database first and change UsersDT only
''' when that write succeeds.
''' </summary>
Public Class ClsDBUsers
    Public Property UserActsDT As DataTable
    Public Property UsersDT As DataTable
    ''' <summary>
    ''' Member names are turned into column names with ToString, so each name must match its
    ''' database column exactly.
    ''' </summary>
    Private Enum UserActDataColumnsEnum
        act_time
        act_type
        act_status
        user_id
        user_name
        user_pwd
        pc_name
        pc_int_ip
        pc_ext_ip
        pc_os
        pc_cpu
        pc_mobo
        pc_ram
        pc_disk
        pc_others
        ps_id
        ver
        ver_time
        uploaded_time
    End Enum
    Public Enum UserDataColumnsEnum
        user_id
        user_name
        user_pwd
        user_ques
        user_ans
    End Enum
    Public Class DBUserInfo
        Public UserID As Integer
        Public Username As String
        Public Password As String
        Public Question As String
        Public Answer As String
    End Class
    Public Property CurrentLoginUser As DBUserInfo
    ''' <summary>
    ''' Both tables load here, so G_DBWorker must already be connected when a ClsDBUsers is created.
    ''' </summary>
    Public Sub New()
        Init()
    End Sub
    Private Sub Init()
        InitUsersDataTable()
        InitUserActsDataTable()
    End Sub
    Private Sub InitUsersDataTable()
        Dim pk(0) As DataColumn
        ' user_id becomes the primary key, so adding a row whose id is already in UsersDT throws.
        UsersDT = G_DBWorker.GetDataSet("select * from dt_users").Tables(0)
        UsersDT.TableName = "dt_users"
        pk(0) = UsersDT.Columns(UserDataColumnsEnum.user_id.ToString)
        UsersDT.PrimaryKey = pk
    End Sub
    Private Sub InitUserActsDataTable()
        ' Only rows whose uploaded_time is null or empty are loaded.
        UserActsDT = G_DBWorker.GetDataSet("select * from dt_user_acts where uploaded_time is null or uploaded_time=''").Tables(0)
        UserActsDT.TableName = "dt_user_acts"
    End Sub
    ''' <summary>
    ''' The row takes UserActsDT's schema but goes only to the database; UserActsDT itself is not
    ''' changed. The userpwd argument is not stored, because user_pwd is written as empty.
    ''' </summary>
    Public Function AddUserAction(acttime As String, actype As Integer, actstatus As Integer, userid As Integer, username As String, userpwd As String, pcname As String, pcintip As String, pcextip As String, pcos As String, _
                              pccpu As String, pcmobo As String, pcram As String, pcdisk As String, pcothers As String, psid As Long, ver As String, vertime As String) As Boolean
        Dim dr As DataRow
        dr = UserActsDT.NewRow
        dr(UserActDataColumnsEnum.act_time.ToString) = acttime
        dr(UserActDataColumnsEnum.act_type.ToString) = actype
        dr(UserActDataColumnsEnum.act_status.ToString) = actstatus
        dr(UserActDataColumnsEnum.user_id.ToString) = userid
        dr(UserActDataColumnsEnum.user_name.ToString) = username
        dr(UserActDataColumnsEnum.user_pwd.ToString) = ""
        dr(UserActDataColumnsEnum.pc_name.ToString) = pcname
        dr(UserActDataColumnsEnum.pc_int_ip.ToString) = pcintip
        dr(UserActDataColumnsEnum.pc_ext_ip.ToString) = pcextip
        dr(UserActDataColumnsEnum.pc_os.ToString) = pcos
        dr(UserActDataColumnsEnum.pc_cpu.ToString) = pccpu
        dr(UserActDataColumnsEnum.pc_mobo.ToString) = pcmobo
        dr(UserActDataColumnsEnum.pc_ram.ToString) = pcram
        dr(UserActDataColumnsEnum.pc_disk.ToString) = pcdisk
        dr(UserActDataColumnsEnum.pc_others.ToString) = pcothers
        dr(UserActDataColumnsEnum.ps_id.ToString) = psid
        dr(UserActDataColumnsEnum.ver.ToString) = ver
        dr(UserActDataColumnsEnum.ver_time.ToString) = vertime
        ' An empty uploaded_time makes this row match the filter in InitUserActsDataTable on the
        ' next load.
        dr(UserActDataColumnsEnum.uploaded_time.ToString) = ""
        If G_DBWorker.InsertRow(dr) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function AddUser(userinfo As DBUserInfo) As Boolean
        ' UserID -1 marks a new user. Any other ID returns False and writes nothing.
        If userinfo.UserID = -1 Then

            ' Takes the smallest id not yet in UsersDT. With ids 0, 1 and 3, the loop stops at 2.
            Dim id As Integer = 0
            While UsersDT.Select("user_id =" & id).Length > 0
                id += 1
            End While
            Dim dr As DataRow
            dr = UsersDT.NewRow
            dr(UserDataColumnsEnum.user_id.ToString) = id
            ' Name and password are stored as converted by StrToBase64. GetUserInfo and
            ' ContainsUsername convert the name they search for the same way, so the stored and
            ' searched values match.
            dr(UserDataColumnsEnum.user_name.ToString) = ClsUtility.StrToBase64(userinfo.Username)
            dr(UserDataColumnsEnum.user_pwd.ToString) = ClsUtility.StrToBase64(userinfo.Password)
            dr(UserDataColumnsEnum.user_ques.ToString) = userinfo.Question
            dr(UserDataColumnsEnum.user_ans.ToString) = userinfo.Answer
            ' The row joins UsersDT only after the database insert succeeds, so a failed insert
            ' leaves the cache unchanged.
            If G_DBWorker.InsertRow(dr) = True Then
                UsersDT.Rows.Add(dr)
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function UpdateUser(userinfo As DBUserInfo) As Boolean
        ' Needs an existing id. -1, or an id not found in UsersDT, returns False.
        If userinfo.UserID <> -1 Then
            Dim drs() As DataRow
            drs = UsersDT.Select("user_id =" & userinfo.UserID)
            If drs.Length > 0 Then
                Dim dr As DataRow
                dr = drs(0)
                dr(UserDataColumnsEnum.user_name.ToString) = ClsUtility.StrToBase64(userinfo.Username)
                dr(UserDataColumnsEnum.user_pwd.ToString) = ClsUtility.StrToBase64(userinfo.Password)
                dr(UserDataColumnsEnum.user_ques.ToString) = userinfo.Question
                dr(UserDataColumnsEnum.user_ans.ToString) = userinfo.Answer
                If G_DBWorker.UpdateRow(dr) = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The row is found by UserID. It leaves UsersDT only when DeleteRow returns True.
    ''' </summary>
    Public Function DeleteUser(userinfo As DBUserInfo) As Boolean
        If userinfo.UserID <> -1 Then
            Dim drs() As DataRow
            drs = UsersDT.Select("user_id =" & userinfo.UserID)

            If drs.Length > 0 Then
                Dim dr As DataRow
                dr = drs(0)
                dr(UserDataColumnsEnum.user_name.ToString) = ClsUtility.StrToBase64(userinfo.Username)
                dr(UserDataColumnsEnum.user_pwd.ToString) = ClsUtility.StrToBase64(userinfo.Password)
                If G_DBWorker.DeleteRow(dr) = True Then
                    UsersDT.Rows.Remove(dr)
                    Return True
                Else
                    Return False
                End If

            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Searches on the converted name and takes the first match, or returns Nothing. Name and
    ''' password are converted back with Base64ToStr after DBStr2Disp; question and answer get
    ''' DBStr2Disp only.
    ''' </summary>
    Public Function GetUserInfo(username As String) As DBUserInfo
        Dim drs() As DataRow
        drs = UsersDT.Select("user_name ='" & ClsUtility.StrToBase64(username) & "'")
        If drs.Length > 0 Then
            Dim dr As DataRow
            dr = drs(0)
            Dim userInfo As New DBUserInfo
            userInfo.UserID = CInt(dr(UserDataColumnsEnum.user_id.ToString))
            userInfo.Username = ClsUtility.Base64ToStr(ClsUtility.DBStr2Disp(dr(UserDataColumnsEnum.user_name.ToString)))
            userInfo.Password = ClsUtility.Base64ToStr(ClsUtility.DBStr2Disp(dr(UserDataColumnsEnum.user_pwd.ToString)))
            userInfo.Question = ClsUtility.DBStr2Disp(dr(UserDataColumnsEnum.user_ques.ToString))
            userInfo.Answer = ClsUtility.DBStr2Disp(dr(UserDataColumnsEnum.user_ans.ToString))

            Return userInfo
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' An unknown name makes GetUserInfo return Nothing, so this call throws. Check
    ''' ContainsUsername first.
    ''' </summary>
    Public Function GetUserID(username As String) As Integer
        Return GetUserInfo(username).UserID
    End Function
    ''' <summary>
    ''' Counts the cached rows in UsersDT; the database is not queried.
    ''' </summary>
    Public Function GetUserCount() As Integer
        Return UsersDT.Rows.Count
    End Function
    ''' <summary>
    ''' Uses the same converted-name match as GetUserInfo.
    ''' </summary>
    Public Function ContainsUsername(username As String) As Boolean
        Dim drs() As DataRow
        drs = UsersDT.Select("user_name ='" & ClsUtility.StrToBase64(username) & "'")
        If drs.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
''' <summary>
''' Holds one device's connection details. The MarshalAs attributes fix the character length each
''' string field takes when the class is marshaled.
''' </summary>
Public Class DEVICE_INFO
    Public nListNum As Integer
    Public LoginID As Integer
    Public DeviceID As Integer ' 设备ID
    ''' <summary>
    ''' DeviceName has room for 60 characters, DeviceIP 15, UserName and Password 8 each, ServerIP
    ''' 64 and SerialNumber 16.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=60)>
    Public DeviceName As String '设备名称
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=15)>
    Public DeviceIP As String '设备IP
    Public DevicePort As UInt16  '设备端口号
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=8)>
    Public UserName As String  '用户名
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=8)>
    Public Password As String '密码
    Public TotalChannel As Integer  '总通道数
    Public SerialID As Byte
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)>
    Public ServerIP As String
    Public ServerPort As Integer
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)>
    Public SerialNumber As String
    Public PointID As Integer
End Class

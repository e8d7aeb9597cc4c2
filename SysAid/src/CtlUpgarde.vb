' Loads a firmware image into a buffer, checks its 128-byte header and streams it out through the
' UpgradeDataEvent event. BtnBrowse_Click loads and validates a file and clears m_UpdateStart, and
' BtnUpgrade_Click raises a reset command and disables the control. Outside code then calls
' BootUpgardeAffirm, which sends the header, and UpgardeCheck, which sends the first data packet.
' Each reply goes to UpgradeDataResposed, which advances or rewinds the packet index.
' UpgradeCompleted clears m_UpdateStart and enables the control again.
Imports System.Windows.Forms
Imports MireRen.ModAppCtl
Imports GSLang
Imports NorneTia.ModUtility
Imports System.IO

Public Class CtlUpgarde
    Inherits UserControl


    ''' <summary>
    ''' Packet payload size, and also the header size. Payload n starts at file offset (n+1)*128, so
    ''' the header is never part of the data packets.
    ''' </summary>
    Private Const UNIT_PKG_SIZE As Integer = 128

    ''' <summary>
    ''' Placeholder until File.ReadAllBytes replaces it with an array sized to the chosen file.
    ''' </summary>
    Private m_FileBuffer(4096 * 64 - 1) As Byte

    Private m_UploadedLen As Integer
    Private m_UploadedPkg As Integer

    Private m_FileDataLen As Integer
    Private m_FilePackage As Integer
    Private m_FileCheckSum As Integer

    ''' <summary>
    ''' Guards every send path. Init sets it True, so BootUpgardeAffirm does nothing until a valid
    ''' file is loaded.
    ''' </summary>
    Private m_UpdateStart As Boolean

    Private m_LangWK As ClsLangWorker

    Public Sub Init(langWK As ClsLangWorker)
        m_LangWK = langWK

        m_UpdateStart = True

        CPbUpgrade.Value = 0
        LblUpgrade.Text = ""
    End Sub

    Private Sub BtnBrowse_Click(sender As Object, e As EventArgs) Handles BtnBrowse.Click
        Dim ToOpenFile As New OpenFileDialog()
        Dim FileName As String = CTxtFileName.Text, BakUpgrdPath As String

        '获取上次升级文件的打开路径
        BakUpgrdPath = System.Windows.Forms.Application.StartupPath + "\Data\Backups"

        If String.IsNullOrEmpty(FileName) Then
            FileName = BakUpgrdPath + "\upgrade.bin"
            If ExistsDirectory(BakUpgrdPath) Then
                ToOpenFile.InitialDirectory = BakUpgrdPath
            Else
                CreateDirectory(BakUpgrdPath)
                ToOpenFile.InitialDirectory = BakUpgrdPath
            End If
        Else
            If ExistsFile(FileName) Then
                ToOpenFile.FileName = FileName
            Else
                ToOpenFile.InitialDirectory = BakUpgrdPath
            End If
        End If
        ToOpenFile.Filter = "bin (*.bin*)|*.bin*"
        If ToOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileName = ToOpenFile.FileName

            ' Keeps the old image so that a rejected file leaves the last good buffer in place.
            Dim OldBuffer As Byte() = m_FileBuffer
            m_FileBuffer = File.ReadAllBytes(FileName)

            ' Clearing the flag lets the next BootUpgardeAffirm send this file's header.
            m_UpdateStart = False

            If UpdataFileCheck() Then
                CTxtFileName.Text = FileName
            Else
                m_FileBuffer = OldBuffer
                SysMsgBox("打开的文件错误，不是可以升级的文件!", SysMsgBoxStyle.Information, G_Title)
            End If
        End If
    End Sub

    Private Sub BtnUpgrade_Click(sender As Object, e As EventArgs) Handles BtnUpgrade.Click
        Dim FileName As String
        Dim MsgText As String

        FileName = Trim(CTxtFileName.Text)

        If String.IsNullOrEmpty(FileName) OrElse Not ExistsFile(FileName) Then
            MsgText = m_LangWK.GetUnit("sysaid").GetUnit("CtlUpgrade").GetUnit("msgs").GetUnit("000").GetText
            SysMsgBox(MsgText, SysMsgBoxStyle.YesNo, G_Title)
        Else
            MsgText = m_LangWK.GetUnit("sysaid").GetUnit("CtlUpgrade").GetUnit("msgs").GetUnit("001").GetText
            If SysMsgBox(MsgText, SysMsgBoxStyle.YesNo, G_Title) = SysMsgBoxResult.Yes Then
                Me.Enabled = False

                ' Sends the whole image with the reset command and leaves the control disabled
                ' until UpgradeCompleted runs.
                RaiseEvent UpgradeDataEvent(ClsAid.NET_CMD_UPGRADE_RESET, m_FileBuffer)
            End If
        End If
    End Sub

    Public Sub BootUpgardeAffirm()
        Dim DataBuffer(UNIT_PKG_SIZE - 1) As Byte

        ' Runs once per loaded file, because the flag is set at once and only BtnBrowse_Click
        ' clears it.
        If Not m_UpdateStart Then

            m_UpdateStart = True

            ' Sends only the 128-byte header, which UpdataFileCheck has already validated.
            System.Buffer.BlockCopy(m_FileBuffer, 0, DataBuffer, 0, UNIT_PKG_SIZE)

            RaiseEvent UpgradeDataEvent(ClsAid.NET_CMD_UPGRADE_CHECK, DataBuffer)
        End If
    End Sub

    Public Sub UpgardeCheck()
        If m_UpdateStart Then

            ' Restarts from package 0. The first UpgardeData call then sends file bytes 128 to
            ' 255.
            m_UploadedLen = 0

            m_UploadedPkg = 0

            UpgardeData()
        End If
    End Sub


    Private Function UpdataFileCheck() As Boolean
        Dim UpgrdStartFlag As String
        Dim Index As Integer
        Dim CheckSum As UShort
        Dim headerOffset As Integer

        UpgrdStartFlag = "_JYZF_"
        ' Requires a full header, so reading indexes 0 to 127 below is always in range.
        If m_FileBuffer.Length < UNIT_PKG_SIZE Then Return False

        ' The first six bytes must match the marker string character by character.
        For Index = 0 To UpgrdStartFlag.Length - 1
            If Chr(m_FileBuffer(Index)) <> Mid(UpgrdStartFlag, Index + 1, 1) Then
                Return False
            End If
        Next

        ' The CRC covers bytes 0 to 125. Byte 126 must hold its high byte and byte 127 its low
        ' byte.
        CheckSum = Crc16Check(m_FileBuffer, 126)

        If m_FileBuffer(126) <> CByte(CheckSum >> 8) OrElse m_FileBuffer(127) <> CByte(CheckSum And &HFF) Then
            Return False
        End If

        ' Three 4-byte fields start here, at offsets 32, 36 and 40. UpgardeData uses the first two
        ' to size and bound the packets.
        headerOffset = 32

        m_FileDataLen = ((m_FileBuffer(headerOffset) << 24) * 16777216.0# + (m_FileBuffer(headerOffset + 1) << 16) * 65536.0# + (m_FileBuffer(headerOffset + 2) << 8) * 256.0#) + m_FileBuffer(headerOffset + 3)

        m_FilePackage = ((m_FileBuffer(headerOffset + 4) << 24) * 16777216.0# + (m_FileBuffer(headerOffset + 5) << 16) * 65536.0# + (m_FileBuffer(headerOffset + 6) << 8) * 256.0#) + m_FileBuffer(headerOffset + 7)

        m_FileCheckSum = ((m_FileBuffer(headerOffset + 8) << 24) * 16777216.0# + (m_FileBuffer(headerOffset + 9) << 16) * 65536.0# + (m_FileBuffer(headerOffset + 10) << 8) * 256.0#) + m_FileBuffer(headerOffset + 11)

        Return True
    End Function

    Private Function Crc16Check(pchMsg() As Byte, wDataLen As Integer) As UShort
        Dim chCRCHi As Byte = &HFF  'CRC高字节初始化
        Dim chCRCLo As Byte = &HFF  'CRC低字节初始化
        Dim wIndex As UShort        'CRC循环中的索引

        ' A negative length returns 1 without reading the buffer.
        If wDataLen < 0 Then
            Return 1
        End If

        While wDataLen <> 0
            ' Indexes from the end backwards (126 - wDataLen), so a length of 126 walks bytes 0 to
            ' 125 in order.
            wIndex = chCRCLo Xor pchMsg(126 - wDataLen)
            chCRCLo = chCRCHi Xor CRCHTalbe(wIndex)
            chCRCHi = CRCLTalbe(wIndex)
            wDataLen -= 1
        End While
        wDataLen -= 1

        ' Joins the two bytes with the high byte first, to match the order of the stored checksum.
        Return CUShort(CInt(chCRCHi) << 8 Or chCRCLo)
    End Function

    Public Sub UpgradeDataResposed(package As Integer)
        If Not m_UpdateStart Then 'please press the upgrade btn again
            Return
        End If

        ' An ack for the current package moves on to the next one while one remains. An ack for
        ' the last package sends nothing more.
        If package = m_UploadedPkg Then
            If m_UploadedPkg + 1 < m_FilePackage Then
                m_UploadedPkg += 1

                UpgardeData()
            End If
            'Complete
        Else
            ' Any other in-range package number rewinds to that package and sends it again.
            If package < m_FilePackage Then 'sequence error
                m_UploadedPkg = package
                m_UploadedLen = package * UNIT_PKG_SIZE

                UpgardeData()
            End If
        End If
    End Sub

    Public Sub UpgardeData()
        Dim DataBuffer() As Byte
        Dim DataLen As Integer

        If Not m_UpdateStart Then
            Return
        End If

        ReDim DataBuffer(1)

        ' The 2-byte big-endian package number prefixes every data packet. For example, package
        ' 300 gives the bytes 1 and 44.
        DataBuffer(0) = m_UploadedPkg \ 256
        DataBuffer(1) = m_UploadedPkg Mod 256

        Try
            ' Packages before the last carry a full 128-byte payload, which makes the packet 130
            ' bytes.
            If m_UploadedPkg + 1 < m_FilePackage Then
                ReDim Preserve DataBuffer(129)
                System.Buffer.BlockCopy(m_FileBuffer, (m_UploadedPkg + 1) * UNIT_PKG_SIZE, DataBuffer, 2, UNIT_PKG_SIZE)

                m_UploadedLen += UNIT_PKG_SIZE
            Else
                Try
                    ' The last payload is the remainder of the data length, or a full 128 bytes
                    ' when there is no remainder. For example, a length of 300 gives 300 Mod 128 =
                    ' 44 bytes, so the packet is 46 bytes.
                    If m_FileDataLen Mod UNIT_PKG_SIZE = 0 Then
                        DataLen = UNIT_PKG_SIZE
                    Else
                        DataLen = m_FileDataLen Mod UNIT_PKG_SIZE
                    End If
                    ReDim Preserve DataBuffer(DataLen + 1)
                    System.Buffer.BlockCopy(m_FileBuffer, (m_UploadedPkg + 1) * UNIT_PKG_SIZE, DataBuffer, 2, DataLen)

                    m_UploadedLen = m_FileDataLen
                Catch ex As Exception
                    Throw ex
                End Try

            End If


            RaiseEvent UpgradeDataEvent(ClsAid.NET_CMD_UPGRADE_DATA, DataBuffer)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' These signatures match SetUpgradeProgress, SetUpgradeText and UpgradeCompleted.
    ''' </summary>
    Public Delegate Sub SetUpgradeProgressDelegate(mac As String, ip As String, total As Integer, progress As Integer, msg As String)
    Public Delegate Sub SetUpgradeTextDelegate(msg As String)
    Public Delegate Sub UpgradeCompletedDelegate()

    Public Sub UpgradeCompleted()
        m_UpdateStart = False

        Enabled = True
    End Sub

    Public Sub SetUpgradeText(msg As String)
        LblUpgrade.Text = msg
    End Sub

    Public Sub SetUpgradeProgress(mac As String, ip As String, total As Integer, progress As Integer, msg As String)
        ' Converts the ratio to a percentage. For example, 50 of 200 gives 25. A total of zero
        ' cannot be converted to an Integer.
        CPbUpgrade.Value = progress / total * 100

        SetUpgradeText(msg)

        ' Pumps pending messages so that the bar and label repaint while the upgrade runs.
        Application.DoEvents()
    End Sub

    Public Sub SetLang()
        CTxtFileName.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlUpgrade").GetUnit("CTxtFileName").GetText
        CPbUpgrade.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlUpgrade").GetUnit("CPbUpgrade").GetText

        BtnBrowse.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlUpgrade").GetUnit("BtnBrowse").GetText
        BtnUpgrade.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlUpgrade").GetUnit("BtnUpgrade").GetText
    End Sub

    ''' <summary>
    ''' Carries every outgoing command (reset, check or data) with its payload to whoever sends it
    ''' to the device.
    ''' </summary>
    Public Event UpgradeDataEvent(cmd As Byte, fileBuffer() As Byte)


End Class

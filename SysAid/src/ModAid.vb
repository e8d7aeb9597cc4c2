''' <summary>
''' Shared state and helpers of the aid part: the licence and language objects ClsAid and the
''' panels read, the address and MAC text forms used as dictionary keys, the CRC-16 tables, and
''' the challenge and answer of the verify command (0x21).
''' </summary>
Public Module ModAid

    ''' <summary>
    ''' Set by ClsAid.New; only its ProductName is read (the "#x#" of the UW_FUNC_SIG text).
    ''' </summary>
    Public G_License As ClsLicense

    ''' <summary>
    ''' Set by ClsAid.Init; reply texts and the online/offline cells of CtlAids come from it.
    ''' </summary>
    Public G_LangWK As GSLang.ClsLangWorker

    ''' <summary>
    ''' Title of the panels' message boxes.
    ''' </summary>
    Public G_Title As String = ""

    ''' <summary>
    ''' The CRC-16/MODBUS tables (reflected polynomial A001) split by byte: CRCHTalbe holds the low
    ''' byte of each table entry (00 C1 81 40 ...), CRCLTalbe the high byte (00 C0 C1 01 ...), as
    ''' ClsAid.Crc16Check and CtlUpgarde index them.
    ''' </summary>
    Public ReadOnly CRCHTalbe() As Byte = GetCrcTable(0)

    Public ReadOnly CRCLTalbe() As Byte = GetCrcTable(8)

    Private Function GetCrcTable(ByVal shift As Integer) As Byte()
        Dim table(255) As Byte
        For i As Integer = 0 To 255
            Dim crc As Integer = i
            For bit As Integer = 1 To 8
                If (crc And 1) = 1 Then
                    crc = (crc >> 1) Xor &HA001
                Else
                    crc >>= 1
                End If
            Next
            table(i) = CByte((crc >> shift) And &HFF)
        Next
        Return table
    End Function

    ''' <summary>
    ''' Four bytes from offset as dotted text: C0 A8 01 40 gives "192.168.1.64".
    ''' </summary>
    Public Function GetIPFormat(ByVal bytes() As Byte, ByVal offset As Integer) As String
        Return bytes(offset) & "." & bytes(offset + 1) & "." & bytes(offset + 2) & "." & bytes(offset + 3)
    End Function

    ''' <summary>
    ''' Six bytes from offset as upper-case hex pairs joined by colons ("00:1A:2B:3C:4D:5E"), the
    ''' form stored in the database and used as the key of ClsAid.Aids and of the hosts' panels.
    ''' </summary>
    Public Function GetMacFormat(ByVal bytes() As Byte, ByVal offset As Integer) As String
        Dim parts(5) As String
        For i As Integer = 0 To 5
            parts(i) = bytes(offset + i).ToString("X2")
        Next
        Return String.Join(":", parts)
    End Function

    ''' <summary>
    ''' The four bytes of a dotted IPv4 address.
    ''' </summary>
    Public Function GetIPBytes(ByVal ip As String) As Byte()
        Return Net.IPAddress.Parse(Trim(ip)).GetAddressBytes()
    End Function

    ''' <summary>
    ''' The six bytes of a MAC address written as hex pairs joined by colons.
    ''' </summary>
    Public Function GetMacBytes(ByVal mac As String) As Byte()
        Dim parts() As String = Split(Trim(mac), ":")
        Dim bytes(5) As Byte
        For i As Integer = 0 To 5
            bytes(i) = Convert.ToByte(parts(i), 16)
        Next
        Return bytes
    End Function

    ''' <summary>
    ''' A fresh random challenge for NET_CMD_VERIFY.
    ''' </summary>
    Public Function GetAidVerifyBytes() As Byte()
        Dim challenge(7) As Byte
        Using rng As Security.Cryptography.RandomNumberGenerator = Security.Cryptography.RandomNumberGenerator.Create()
            rng.GetBytes(challenge)
        End Using
        Return challenge
    End Function

    ''' <summary>
    ''' The answer a box gives to a challenge: its CRC-16 through the tables above, which the box
    ''' sends back big-endian.
    ''' </summary>
    Public Function GetAidVerify(ByVal data() As Byte) As UInt16
        Dim crcHi As Byte = &HFF
        Dim crcLo As Byte = &HFF
        For Each item As Byte In data
            Dim index As Integer = crcLo Xor item
            crcLo = crcHi Xor CRCHTalbe(index)
            crcHi = CRCLTalbe(index)
        Next
        Return CUShort(CInt(crcHi) << 8 Or crcLo)
    End Function

End Module

''' <summary>
''' Sends a request URL and XML body typed by the user to the device identified by LoginID through
''' ClsHCNet.NET_DVR_STDXMLConfig, and shows the reply and the status text. The click handler copies
''' both strings into unmanaged ANSI memory and allocates fixed output and status buffers. It then
''' makes the call, copies both buffers back into text boxes and frees all four allocations.
''' </summary>
Public Class CtlDeviceXML
    Public Property LoginID As Integer

    Private Sub BtnXML_Click(sender As Object, e As EventArgs) Handles BtnXML.Click
        Dim struInput As ClsHCNet.NET_DVR_XML_CONFIG_INPUT = New ClsHCNet.NET_DVR_XML_CONFIG_INPUT()

        struInput.dwSize = Runtime.InteropServices.Marshal.SizeOf(struInput)
        Dim strUrl As String = CTxtCmd.Text
        ' Length counts characters, so it equals the ANSI byte count only when each character
        ' takes one byte.
        Dim dwUrlLen As UInt32 = strUrl.Length
        struInput.lpRequestUrl = Runtime.InteropServices.Marshal.StringToHGlobalAnsi(strUrl)
        struInput.dwRequestUrlLen = dwUrlLen

        Dim strRequestParams As String = CTxtInputXML.Text
        ' Byte count in the default code page, matching the ANSI copy made on the next line.
        Dim dwRequestParamsLen As UInt32 = System.Text.Encoding.Default.GetByteCount(strRequestParams)
        struInput.lpInBuffer = Runtime.InteropServices.Marshal.StringToHGlobalAnsi(strRequestParams)
        struInput.dwInBufferSize = dwRequestParamsLen

        Dim struOutput As ClsHCNet.NET_DVR_XML_CONFIG_OUTPUT = New ClsHCNet.NET_DVR_XML_CONFIG_OUTPUT()
        struOutput.dwSize = System.Convert.ToUInt32(System.Runtime.InteropServices.Marshal.SizeOf(struOutput))
        ' 3 * 1024 * 1024 = 3,145,728 bytes reserved for the reply.
        struOutput.lpOutBuffer = Runtime.InteropServices.Marshal.AllocHGlobal(3 * 1024 * 1024)
        struOutput.dwOutBufferSize = 3 * 1024 * 1024
        ' 16 * 1024 = 16,384 bytes reserved for status text.
        struOutput.lpStatusBuffer = Runtime.InteropServices.Marshal.AllocHGlobal(16 * 1024)
        struOutput.dwStatusSize = 16 * 1024

        ' On failure only a message is shown, and the buffers are still read below.
        If (Not ClsHCNet.NET_DVR_STDXMLConfig(LoginID, struInput, struOutput)) Then
            MessageBox.Show(ClsHCNet.NET_DVR_GetLastErrorMsg())
        End If

        ' Reads exactly dwReturnedXMLSize bytes, the length reported by the call.
        Dim strOutputXML As String = Runtime.InteropServices.Marshal.PtrToStringAnsi(struOutput.lpOutBuffer, CInt(struOutput.dwReturnedXMLSize))
        ' The output text is shown as read from the buffer.
        CTxtOutputXML.Text = strOutputXML
        ' Status text is read up to its first null byte.
        CTxtStatusXML.Text = Runtime.InteropServices.Marshal.PtrToStringAnsi(struOutput.lpStatusBuffer)

        ' Freed only after both buffers have been copied into managed strings.
        Runtime.InteropServices.Marshal.FreeHGlobal(struInput.lpRequestUrl)
        Runtime.InteropServices.Marshal.FreeHGlobal(struInput.lpInBuffer)
        Runtime.InteropServices.Marshal.FreeHGlobal(struOutput.lpOutBuffer)
        Runtime.InteropServices.Marshal.FreeHGlobal(struOutput.lpStatusBuffer)

    End Sub
End Class

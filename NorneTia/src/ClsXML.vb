Imports System.Xml
''' <summary>
''' Holds a base folder and the text of the last loaded XML file.
''' </summary>
Public Class ClsXML

    ''' <summary>
    ''' Application Startup Path
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StartupPath As String

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Constructor Method
    ''' </summary>
    ''' <param name="path">Application Startup Path</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal path As String)
        StartupPath = path
        ' The folder is created only when the path is not empty.
        If (Not String.IsNullOrEmpty(path) AndAlso (Not ModUtility.ExistsDirectory(StartupPath))) Then
            ModUtility.CreateDirectory(StartupPath)
        End If
    End Sub

    ''' <summary>
    ''' Create XML
    ''' </summary>
    ''' <param name="xmlFileName">XML Full File Path and Name</param>
    ''' <param name="rootName">XML Root Node</param>
    ''' <remarks></remarks>
    Public Sub CreateXML(ByVal xmlFileName As String, ByVal rootName As String)
        Try
            ' This creates StartupPath\Data\XML, but the file is written to xmlFileName exactly as
            ' given.
            Dim iFilePath As String = StartupPath + "\Data\XML"
            If (IO.Directory.Exists(iFilePath) = False) Then
                IO.Directory.CreateDirectory(iFilePath)
            End If
            Using xTW As New XmlTextWriter(xmlFileName, System.Text.Encoding.GetEncoding("utf-8"))
            xTW.Formatting = Formatting.Indented
            xTW.WriteRaw("<?xml version=""1.0"" encoding=""utf-8"" ?>")
            xTW.WriteStartElement(rootName)
            ' WriteFullEndElement writes <root></root> rather than <root />.
            xTW.WriteFullEndElement()
            xTW.Close()
            End Using
        Catch ex As Exception
            ' Errors are shown in a message box and are not rethrown.
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Alter XML
    ''' </summary>
    ''' <param name="xmlFileName">XML Full File Path and Name</param>
    ''' <param name="rootName">XML Root Node</param>
    ''' <param name="elementNameArry">XML Child Node Name</param>
    ''' <param name="innerTextArry">XML Child Node Description</param>
    ''' <remarks></remarks>
    Public Sub AlterXML(ByVal xmlFileName As String, ByVal rootName As String, _
                        ByVal elementNameArry As String(), ByVal innerTextArry As String())

        Dim xmlDoc As XmlDocument
        Dim rootNodes As XmlNodeList
        ' If the file does not exist, nothing changes.
        If My.Computer.FileSystem.FileExists(xmlFileName) Then
            xmlDoc = New XmlDocument
            xmlDoc.Load(xmlFileName)

            '循环修改各子节点值
            rootNodes = xmlDoc.SelectSingleNode(rootName).ChildNodes
            ' Only grandchildren of the root are matched, and every node at both levels must be an
            ' element or DirectCast throws. innerTextArry must be at least as long as
            ' elementNameArry.
            For Each xn As XmlNode In rootNodes
                Dim xe As XmlElement = DirectCast(xn, XmlElement)
                Dim childNodes As XmlNodeList = xe.ChildNodes

                For Each xn2 As XmlNode In childNodes
                    Dim xe2 As XmlElement = DirectCast(xn2, XmlElement)
                    For i As Integer = 0 To elementNameArry.Length - 1
                        If (xe2.Name = elementNameArry(i)) Then
                            xe2.InnerText = innerTextArry(i) '对子节点值进行赋值
                        End If
                    Next
                Next
            Next
            xmlDoc.Save(xmlFileName)
        End If
    End Sub

    ''' <summary>
    ''' Get XML Data
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OuterXML As String

    ''' <summary>
    ''' Load XML with Full File Path and Name
    ''' </summary>
    ''' <param name="xmlFileName">XML Full File Path and Name</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadXML(ByVal xmlFileName As String) As String
        Try
            If ModUtility.ExistsFile(xmlFileName) Then
                Dim xmlDoc As XmlDocument = New XmlDocument
                xmlDoc.Load(xmlFileName)
                ' OuterXML keeps the text of the last successful load. A failure returns Nothing
                ' and leaves it unchanged.
                OuterXML = xmlDoc.OuterXml
                Return OuterXML
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Save the target XML file.
    ''' </summary>
    ''' <param name="xmlFileName">XML Full File Path and Name</param>
    ''' <param name="xml"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveXML(ByVal xmlFileName As String, ByVal xml As String) As Boolean
        Try
            Dim xmlDoc As XmlDocument = New XmlDocument
            ' The text is parsed before saving, so invalid text leaves the file untouched and
            ' returns False.
            xmlDoc.LoadXml(xml)
            xmlDoc.Save(xmlFileName)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class

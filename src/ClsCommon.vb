Imports System.Xml

''' <summary>
''' Keeps the XML settings file under AppStartupPath: it writes a default file when none exists and
''' saves single values into it, creating missing elements as needed.
''' </summary>
Public Class ClsCommon
    Public Key_MADNCurr As String = "0100000000"
    'Add Controll String to file config
    Public Sub writeToFileConfig(ByVal oXml As XmlDocument, ByVal nameNode As String, ByVal valueNode As String)
        ' Any exception is passed on, so the caller can tell that the value was not saved.
        Try
            Dim oXmlNode As XmlNode
            ' nameNode is an XPath run on the loaded document, so a full path such as
            ' "Root/Login/UserID" selects the element whose text is replaced.
            oXmlNode = oXml.SelectSingleNode(nameNode)

            If oXmlNode Is Nothing Then
                Dim path As String = nameNode
                Dim arr As String() = Split(path, "/")
                ' The last path segment becomes the name of the new element, since UBound gives
                ' the index of the final piece.
                nameNode = arr(UBound(arr))
                ' Example: "Root/Login/UserID" gives leaf "UserID" and parent "Root/Login".
                Dim parent As String = Replace(path, "/" & nameNode, "")
                ' The new element gets its value before it is attached, so it is complete when
                ' placed in the tree.
                oXmlNode = oXml.CreateNode(XmlNodeType.Element, nameNode, "")
                oXmlNode.InnerText = valueNode
                Dim pXmlNode As XmlNode
                pXmlNode = oXml.SelectSingleNode(parent)
                If pXmlNode Is Nothing Then
                    Dim pnode As XmlNode
                    ' New parents always hang directly under Root, so Root must already be in the
                    ' document for AppendChild to work.
                    pnode = oXml.SelectSingleNode("Root")
                    ' A missing parent is rebuilt directly under Root: "Root/DialUp" becomes a new
                    ' DialUp element appended to Root.
                    pXmlNode = oXml.CreateNode(XmlNodeType.Element, Replace(parent, "Root/", ""), "")
                    pnode.AppendChild(pXmlNode)
                End If
                ' By this point pXmlNode is either the found parent or the one just created, so
                ' the leaf always has a place to attach.
                pXmlNode.AppendChild(oXmlNode)
                ' Save writes the whole in-memory document, so any other pending changes in oXml
                ' reach the file too.
                oXml.Save(AppStartupPath + "\ECUS5VNACCS.CONFIG")
            Else
                ' Setting InnerText on an existing element replaces everything inside it with this
                ' single text value.
                oXmlNode.InnerText = valueNode
                oXml.Save(AppStartupPath + "\ECUS5VNACCS.CONFIG")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds the default settings tree as one string and saves it, overwriting any file at that
    ''' path. BackUp interval starts at 7, the reminder, TuDongLayIP and cboMDS get fixed values,
    ''' and every other element starts empty.
    ''' </summary>
    Sub CreateECUSConfig()
        Dim oXml As XmlDocument = New XmlDocument
        Dim xml As String = ""
        xml = xml & "<Root>"
        xml = xml & "<BackUp>"
        xml = xml & "<KhoangThoiGianBackUp>7</KhoangThoiGianBackUp>"
        xml = xml & "<NhacNhoBackUp>1</NhacNhoBackUp>"
        xml = xml & "<Directory></Directory>"
        xml = xml & "<Date></Date>"
        xml = xml & "<DateStartUse></DateStartUse>"
        xml = xml & "</BackUp>"
        xml = xml & "<HaiQuan>"
        xml = xml & "<MaHQ></MaHQ>"
        xml = xml & "<TenHQ></TenHQ>"
        xml = xml & "</HaiQuan>"
        xml = xml & "<Login>"
        xml = xml & "<cboMDS>0</cboMDS>"
        xml = xml & "<DataBaseName></DataBaseName>"
        xml = xml & "<DBServerName></DBServerName>"
        xml = xml & "<gsUserName></gsUserName>"
        xml = xml & "<txtDatabasePassword></txtDatabasePassword>"
        xml = xml & " <txtFileAccess></txtFileAccess>"
        xml = xml & "<UserID></UserID>"
        xml = xml & "<VanUserName></VanUserName>"
        xml = xml & "</Login>"
        xml = xml & "<UserInfo>"
        xml = xml & "<DiaChiDNGC></DiaChiDNGC>"
        xml = xml & "<DiaChiDNGCCurr></DiaChiDNGCCurr>"
        xml = xml & " <DT_NLH></DT_NLH>"
        xml = xml & " <DTFAXDNGC></DTFAXDNGC>"
        xml = xml & "<DTFAXDNGCCurr></DTFAXDNGCCurr>"
        xml = xml & "<EMail></EMail>"
        xml = xml & "<Key_MADN></Key_MADN>"
        xml = xml & "<Key_MADNCurr></Key_MADNCurr>"
        xml = xml & "<Key_TenDN></Key_TenDN>"
        xml = xml & " <Key_TenDNCurr></Key_TenDNCurr>"
        xml = xml & "<LaDaiLy></LaDaiLy>"
        xml = xml & "<NguoiLH></NguoiLH>"
        xml = xml & "</UserInfo>"
        xml = xml & "<Key>"
        xml = xml & "<ProductKey></ProductKey>"
        xml = xml & "</Key>"
        xml = xml & "<DialUp>"
        xml = xml & "<IPServer></IPServer>"
        xml = xml & "<IPServer_Webservice></IPServer_Webservice>"
        xml = xml & "<IsProxy></IsProxy>"
        xml = xml & "<ProxyAdd></ProxyAdd>"
        xml = xml & "<ProxyPort></ProxyPort>"
        xml = xml & "<ProxyUser></ProxyUser>"
        xml = xml & "<ProxyPassWord></ProxyPassWord>"
        xml = xml & "<TuDongLayIP>1</TuDongLayIP>"
        xml = xml & "</DialUp>"
        xml = xml & "</Root>"
        ' The leading spaces before some elements are dropped on load because PreserveWhitespace
        ' defaults to False.
        oXml.LoadXml(xml)
        ' This is the same path that writeToFileConfig saves to, so later writes update this file.
        oXml.Save(AppStartupPath + "\ECUS5VNACCS.CONFIG")
    End Sub
    ''' <summary>
    ''' Running this first means a later load finds a file with the Root layout that
    ''' writeToFileConfig relies on.
    ''' </summary>
    Sub createFileConfigIfNotExists()

        ' An existing file is never overwritten, so values already set in it are kept.
        If _
        Not Microsoft.VisualBasic.FileIO.FileSystem.FileExists(AppStartupPath + "\ECUS5VNACCS.CONFIG") Then

            CreateECUSConfig()
        End If
    End Sub
End Class

Imports AWSysBase
Imports System.Xml

Public Class HandleUploadRecv
    Inherits AWWebSvrCtl.SysPageBase

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object
    ''' <summary>
    ''' Set in Page_Load from a system value; GetFolder reads it, so it must be filled before
    ''' GetFolder is called.
    ''' </summary>
    Private strFolderBase As String = ""

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        m_bCheckLogin = False
    End Sub
    Private Sub Page_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        G_objService.Sys_WriteDebug("FolderBase=", "pp")
        ' The base folder is joined to the relative path with no separator added, so the stored
        ' value has to end with one.
        strFolderBase = G_objService.DB_GetSystemValue(SysKey.PATH_OrderPic)

        '初始化XML ===> Begin
        Dim xmlDoc As XmlDocument = New XmlDocument
        Dim XmlElementXML As XmlElement
        XmlElementXML = xmlDoc.CreateElement("XMLMethodRet") '创建根节点

        G_objService.Sys_WriteDebug("FolderBase=", strFolderBase)

        Dim lOldScrollTimeOut As Integer = Server.ScriptTimeout
        ' Raised to 36000 seconds so that long uploads are not cut off.
        Server.ScriptTimeout = 36000
        Dim strFileName As String = G_objService.SB_MyTrim(Request("ParaFileName"))
        If strFileName.Length > 0 Then
            ' The name arrives Base64-encoded. After decoding, only the text after the last '\',
            ' '/' or ':' is kept, so "C:\pics\a.jpg" becomes "a.jpg"; when none is found,
            ' LastIndexOfAny gives -1 and the whole name stays.
            strFileName = G_objService.SB_Base64Decode(strFileName)
            strFileName = strFileName.Substring(strFileName.LastIndexOfAny(New Char() {"\"c, "/"c, ":"c}) + 1)
        End If
        G_objService.Sys_WriteDebug("strFileName=", "11")
        Dim lType As Integer = G_objService.SB_MyVal(Request("ParaType"))
        Dim lParaMstKey As Integer = G_objService.SB_MyVal(Request("ParaMstKey"))
        Dim lSubKey As Integer = G_objService.SB_MyVal(Request("ParaSubKey"))
        '这里实际上是将生成好的SysSupplyPlatID传输进来
        Dim lOutID As Integer = G_objService.SB_MyVal(Request("OutID"))
        Dim lFromType As Integer = G_objService.SB_MyVal(Request("FromType"))  '1-船运
        Dim strPicDocumentNo As String = G_objService.SB_MyTrim(Request("PicDocumentNo"))
        ' Commas are removed before the document number is stored.
        Dim strPicDocumentNoReplace As String = Replace(strPicDocumentNo, ",", "")
        Dim strMakingPersonNo As String = G_objService.SB_MyTrim(Request("UserNo"))
        Dim strBarCode1 As String = G_objService.SB_MyTrim(Request("BarCode1"))
        G_objService.Sys_WriteDebug("PIC PARA", "lFromType=" + lFromType.ToString + _
                                    " lOutID=" + lOutID.ToString + " lParaType=" + lType.ToString + _
                                    " lParaMstKey=" + lParaMstKey.ToString + " lParaSubKey=" + lSubKey.ToString + _
                                    " lPicDocumentNoReplace=" + strPicDocumentNo.ToString + _
                                    " BarCode1=" + strBarCode1)
        ' The stored path is the type folder, then a 12-digit timestamp, an underscore, two random
        ' digits, 32 GUID hex digits and an underscore, then the file name, so repeated names
        ' still get distinct files.
        Dim strPicPath As String = GetFolder(lType, lParaMstKey, lSubKey) + Format(Now, "yyMMddHHmmss") + GetRandom() + strFileName
        Try
            G_objService.Sys_WriteDebug("FILE PATH", strFolderBase + strPicPath)
            ' FileMode.Create overwrites a file that already exists.
            Dim destFile As System.IO.FileStream = New System.IO.FileStream(strFolderBase + strPicPath, System.IO.FileMode.Create)
            ' The VB upper bound makes this 1025 bytes; each read uses 1024.
            Dim fileByte(1024) As Byte

            ' Counts read calls, not bytes, and the count becomes PicSize; a read may return fewer
            ' than 1024 bytes.
            Dim i_count As Integer = 0
            Try
                ' The raw request body is saved as the file content.
                Dim count As Integer = Request.InputStream.Read(fileByte, 0, 1024)
                While count > 0
                    i_count += 1
                    destFile.Write(fileByte, 0, count)
                    count = Request.InputStream.Read(fileByte, 0, 1024)
                End While
            Finally
                ' In Finally, so the file is closed even when a read throws.
                destFile.Close()
            End Try
            Dim oOrderPic As New AWSvcMain.SvcOrderPic
            oOrderPic.SetService(G_objService)
            oOrderPic.PicSize = CStr(i_count)
            oOrderPic.MakingDate = Now
            oOrderPic.MakingPersonNo = G_objService.LG_GetParaStr(LG_ParaKey.para_Sys_UserNo)
            oOrderPic.OrderBillID = lParaMstKey
            oOrderPic.PicDocumentNo = strPicDocumentNoReplace
            ' Overwrites the value set two lines above, so the request's UserNo is what gets
            ' saved.
            oOrderPic.MakingPersonNo = strMakingPersonNo
            ' HBillID is set only for a positive sub key.
            If lSubKey > 0 Then
                oOrderPic.HBillID = lSubKey
            End If
            oOrderPic.PicPath = strPicPath
            oOrderPic.PicFileName = strFileName
            '将ID加入到 字段里面
            If lFromType = 2 Then
                oOrderPic.OutID1 = lOutID
            ElseIf lFromType = 3 Then
                oOrderPic.OutID2 = lOutID
            ElseIf lFromType = 4 Then
                oOrderPic.OutID3 = lOutID
            ElseIf lFromType = 5 Then
                oOrderPic.OutID4 = lOutID
            ElseIf lFromType = 6 Then
                oOrderPic.OutID5 = lOutID
            End If
            If oOrderPic.SaveToDB Then
                GetXmlRetBase(xmlDoc, XmlElementXML, True, "Upload File Successfully!")
                ' The element name ReturenID is spelled as clients read it, and it carries the new
                ' OrderPicID.
                AddOneElem(xmlDoc, XmlElementXML, "ReturenID", CStr(oOrderPic.OrderPicID))
            Else
                GetXmlRetBase(xmlDoc, XmlElementXML, False, oOrderPic.ErrorMessage)
            End If
            xmlDoc.AppendChild(XmlElementXML)
            G_objService.Sys_WriteDebug("FILE RET", xmlDoc.OuterXml)
            Response.Charset = "gb2312"
            Response.ContentType = "text/xml"
            Response.Expires = 0
            Response.Buffer = False
            Response.Write(xmlDoc.OuterXml)
            System.Threading.Thread.Sleep(400) '要不要等一下
            Response.End()
        Catch exErr As Exception When Not TypeOf exErr Is System.Threading.ThreadAbortException
            G_objService.Sys_WriteDebug("Upload", exErr.Message)
            GetXmlRetBase(xmlDoc, XmlElementXML, False, exErr.Message)
            xmlDoc.AppendChild(XmlElementXML)
            Response.Charset = "gb2312"
            Response.ContentType = "text/xml"
            Response.Expires = 0
            Response.Buffer = False
            Response.Write(xmlDoc.OuterXml)
            Response.End()
        End Try
        Server.ScriptTimeout = lOldScrollTimeOut
    End Sub

    ''' <summary>
    ''' Formats the type with the "Handle" pattern, creates that folder under the base when missing,
    ''' and returns the relative name with a trailing backslash.
    ''' </summary>
    Private Function GetFolder(ByVal lParaType As Integer, ByVal lParaMstKey As Integer, ByVal lParaSubKey As Integer) As String
        Dim strFolder As String = Format(lParaType, "Handle") + "\"
        If System.IO.Directory.Exists(strFolderBase + strFolder) = False Then
            System.IO.Directory.CreateDirectory(strFolderBase + strFolder)
        End If
        Return strFolder
    End Function
    ''' <summary>
    ''' Next(0, 99) gives 0–98, padded to two digits; the GUID provides the uniqueness.
    ''' </summary>
    Private Function GetRandom() As String
        Dim obj As Random = New Random()
        Dim Rnd As Integer = obj.Next(0, 99)
        Return "_" + Format(Rnd, "00") + Guid.NewGuid().ToString("N") + "_"
    End Function
    ''' <summary>
    ''' Appends Result as "1" or "0" and then ErrMsg to the root; callers attach the root
    ''' afterwards.
    ''' </summary>
    Private Function GetXmlRetBase(ByRef oXML As System.Xml.XmlDocument, ByRef oRoot As System.Xml.XmlElement, ByVal bResult As Boolean, ByVal strShowError As String)


        AddOneElem(oXML, oRoot, "Result", IIf(bResult = True, "1", "0"))
        AddOneElem(oXML, oRoot, "ErrMsg", strShowError)
        Exit Function
    End Function
    ''' <summary>
    ''' Creates the element through the owning document, sets escaped InnerText and appends it to
    ''' the root.
    ''' </summary>
    Private Sub AddOneElem(ByRef oXML As System.Xml.XmlDocument, ByRef oRoot As System.Xml.XmlElement, ByVal strElemName As String, ByVal strValue As String)
        Dim oElem As System.Xml.XmlElement
        oElem = oXML.CreateElement(strElemName)
        oElem.InnerText = strValue
        oRoot.AppendChild(oElem)
    End Sub
End Class

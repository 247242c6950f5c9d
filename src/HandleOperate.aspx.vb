Imports System.Xml
Imports Tatium.AWWMSMain
Imports AWSysBase
Imports AWTruckBase
Imports ADODB

''' <summary>
''' Serves a handheld client that posts an XML request and receives an XML reply. Page_Load reads
''' the raw body and asks LoadBasePara for the OPType under MethodPara. Type 61500 is answered here
''' by HandleScanLogin, which fills an XMLMethodRet root, and any other positive type goes to
''' WMSFunHandle.HandlePrcMain, whose oSend builds the reply. A missing type or any exception yields
''' an XMLMethodRet with Result 0, and every reply is written as text/xml.
''' </summary>
Public Class HandleOperate
    Inherits AWWebSvrCtl.SysPageBase

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim lOPType As Int32 = 0
        Dim oDoc As New XmlDocument
        Dim oRoot As XmlElement
        ' oRecv and oSend are handed to HandlePrcMain for every type other than 61500.
        Dim oRecv As New SysPrtTemplet.SysHandle.SysHandleRecv
        Dim oSend As New SysPrtTemplet.SysHandle.SysHandleSend
        Dim strXMLRet As String = ""
        Dim oDocXMLRet As XmlDocument
        Dim oRootRet As XmlElement, oHandle As WMSFunHandle

        oRecv.SetService(G_objService)

        Try

            Dim oStreamRd As New System.IO.StreamReader(Request.InputStream)
            Dim strXML As String = oStreamRd.ReadToEnd

            ' The raw request is logged only while system value 21450 is above zero.
            If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(21450)) > 0 Then
                G_objService.Sys_WriteDebug("Handle_XML", strXML)
            End If
            oDoc.LoadXml(strXML)

            If oRecv.MakeXMLLoad(oDoc.InnerXml) Then

            End If

            oDocXMLRet = New XmlDocument
            oRootRet = oDocXMLRet.CreateElement("XMLMethodRet")

            oHandle = New WMSFunHandle

            oHandle.SetService(G_objService)

            ' This is set before dispatch, so HandlePrcMain receives oRecv with the base URL of
            ' this request.
            oRecv.BaseURL = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)

            ' Example: <MethodPara><OPType>61500</OPType></MethodPara> returns 61500 and runs the
            ' login. A result of zero or below, including the -1 for a missing element, takes the
            ' Else branch.
            lOPType = LoadBasePara(oDoc, oRoot)
            If lOPType > 0 Then
                Select Case lOPType
                    ' The root is attached to the document only after HandleScanLogin has filled
                    ' it, and the reply is the whole document's OuterXml.
                    Case 61500 : HandleScanLogin(oDoc, oRoot, oDocXMLRet, oRootRet) : oDocXMLRet.AppendChild(oRootRet) : strXMLRet = oDocXMLRet.OuterXml : Exit Select
                    Case Else

                        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(21450)) > 0 Then
                            G_objService.Sys_WriteDebug("After-HandleScanLogin", G_objService.LG_GetParaStr(100) & "--------" & G_objService.LG_GetParaStr(101))
                            G_objService.Sys_WriteDebug("lOPType", lOPType)
                        End If

                        oHandle.HandlePrcMain(oRecv, oSend)
                        strXMLRet = oSend.MakeRetXML
                        Exit Select
                End Select
            Else
                GetXmlRetBase(oDocXMLRet, oRootRet, False, "Load ParaXML Error!")
                oDocXMLRet.AppendChild(oRootRet)
                strXMLRet = oDocXMLRet.OuterXml
            End If

        Catch ex As Exception
            ' A fresh document replaces anything built before the failure, so the reply holds just
            ' Result 0 and the exception message.
            G_objService.Sys_WriteDebug("HandleOperate", Err.Description)
            oDocXMLRet = New XmlDocument
            oRootRet = oDocXMLRet.CreateElement("XMLMethodRet")
            GetXmlRetBase(oDocXMLRet, oRootRet, False, ex.Message)
            oDocXMLRet.AppendChild(oRootRet)
            strXMLRet = oDocXMLRet.OuterXml
        End Try

        ' The reply has its own logging switch, 21451, separate from the one for the request.
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(21451)) > 0 Then
            G_objService.Sys_WriteDebug("Handle_Ret", strXMLRet)
        End If

        ' With buffering off the reply goes out as it is written, and Response.End stops the page
        ' right after it.
        Response.Charset = "gb2312"
        Response.ContentType = "text/xml"
        Response.Expires = 0
        Response.Buffer = False
        '向客户段写数据
        Response.Write(strXMLRet)
        '通知服务器对象输出缓冲区中的所有内容
        Response.End()


    End Sub

    ''' <summary>
    ''' Returns the OPType number and, through ByRef oRoot, the MethodPara element that
    ''' GetParaByName reads later. An absent MethodPara or OPType gives -1, and so does any error,
    ''' whose text is added to m_strErrorMsg.
    ''' </summary>
    Private Function LoadBasePara(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement) As Int32
        On Error GoTo L0
        LoadBasePara = -1
        oRoot = oXML.SelectSingleNode("MethodPara")
        If Not oRoot Is Nothing Then
            Dim oNodeOPType As XmlNode = oRoot.SelectSingleNode("OPType")
            If Not oNodeOPType Is Nothing Then
                LoadBasePara = G_objService.SB_MyVal(oNodeOPType.InnerText)
            End If
        End If
        Exit Function
L0:
        m_strErrorMsg = m_strErrorMsg & ErrorToString()
        LoadBasePara = -1
    End Function

    ''' <summary>
    ''' Reads the Value attribute of the named child, not its text: &lt;UID Value="A01"/&gt; gives
    ''' "A01", and a missing child gives an empty string.
    ''' </summary>
    Private Function GetParaByName(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement, ByVal strParaName As String) As String
        Dim oNode As XmlNode = oRoot.SelectSingleNode(strParaName)
        If Not oNode Is Nothing Then
            GetParaByName = oNode.Attributes("Value").InnerText
        Else
            GetParaByName = ""
        End If
    End Function

    ''' <summary>
    ''' Appends Result ("1" or "0") and then ErrMsg to oRoot. The caller must still append oRoot to
    ''' the document.
    ''' </summary>
    Private Function GetXmlRetBase(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement, ByVal bResult As Boolean, ByVal strShowError As String)

        AddOneElem(oXML, oRoot, "Result", IIf(bResult, "1", "0"))
        AddOneElem(oXML, oRoot, "ErrMsg", strShowError)

    End Function
    Private Sub AddOneElem(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement, ByVal strElemName As String, ByVal strValue As String)
        Dim oElemTmp As XmlElement

        oElemTmp = oXML.CreateElement(strElemName)
        oElemTmp.InnerText = strValue
        oRoot.AppendChild(oElemTmp)
    End Sub

    ''' <summary>
    ''' Reads UID, PWD, HWCode and LoginType as Value attributes. A successful LG_Login only records
    ''' Session("AppUID"), while the reply depends solely on the MTEmployee check below.
    ''' </summary>
    Public Function HandleScanLogin(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement, ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim strName As String, strPass As String, strHWCode As String, lLoginType As Int32, rsTmp As Recordset
        Dim bRet As Boolean = False, strError As String = ""
        Dim strURLBase As String, strURL As String
        strName = GetParaByName(oXMLPara, oRootPara, "UID")
        strPass = GetParaByName(oXMLPara, oRootPara, "PWD")
        strHWCode = GetParaByName(oXMLPara, oRootPara, "HWCode")
        lLoginType = G_objService.SB_MyVal(GetParaByName(oXMLPara, oRootPara, "LoginType"))

        strURLBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)

        If strName.Length > 0 Then
            '检查用户名和密码是否相符
            If G_objService.LG_Login(strName, strPass, 0, Me, "") Then
                G_objService.Sys_WriteDebug("HandleScanLogin", G_objService.LG_GetParaStr(100) & "--------" & G_objService.LG_GetParaStr(101))
                Session("AppUID") = strName
            End If
            ' The employee must have ValidFlag 1 and bit 10 (value 1024) of InetFlag set, so
            ' InetFlag 1025 passes and 1 does not. Single quotes in the name are doubled to stay
            ' inside the literal.
            rsTmp = G_objService.DB_ExecSelectSQL("Select * from MTEmployee Where ValidFlag=1 And ((InetFlag & Power(2,10))!=0) And EmployeeNo='" & Replace(strName, "'", "''") & "'", False)
            If Not rsTmp.EOF Then
                ' The stored password is trimmed before the comparison, while the posted PWD is
                ' compared as sent.
                If G_objService.SB_MyTrim(rsTmp.Fields("Password").Value) = strPass Then
                    bRet = True
                    G_objService.DB_ExecSelectSQL("Update MTEmployee set LoginType='" & lLoginType & "' where EmployeeNo='" & Replace(strName, "'", "''") & "'", False)
                    GetXmlRetBase(oXMLRet, oRootRet, True, "Login Successfully!")
                    Dim strOP As String = G_objService.DB_GetSystemValue(21080)
                    ' An empty system value 21080 falls back to HandleMain.aspx, so with base B
                    ' and UID A01 the link is B/WMSHandle/HandleMain.aspx?UID=A01.
                    If strOP.Length = 0 Then
                        strOP = "HandleMain.aspx"
                    End If

                    strURL = strURLBase & "/WMSHandle/" & strOP & "?UID=" & strName
                    AddOneElem(oXMLRet, oRootRet, "URLShow", strURL & "")

                    AddOneElem(oXMLRet, oRootRet, "UserName", G_objService.SB_MyTrim(rsTmp.Fields("EmployeeNameC").Value))
                    AddOneElem(oXMLRet, oRootRet, "WarehouseName", G_objService.MT_GetFieldContent(SysConst.MaintainTypeConstants.AWCM_MT_WAREHOUSE, _
                                                                                                   G_objService.SB_MyTrim(rsTmp.Fields("WareHouseNo").Value)))
                    ' Returning here skips the failure reply below. A success reply holds Result
                    ' 1, ErrMsg, URLShow, UserName and WarehouseName in that order.
                    Return True
                Else
                    strError = "密码错误!"
                End If
            Else
                strError = "用户名错误!"
            End If
        Else
            strError = "用户名不能为空!"
        End If

        GetXmlRetBase(oXMLRet, oRootRet, False, strError)
        Return False
    End Function


End Class

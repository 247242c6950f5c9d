Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Xml
Imports Tatium.SysScript

Imports AWSysBase.SysServer

Imports adodb

Imports System.Security.Cryptography
Imports System.Text
Imports System.Web.Security

Imports System.Web.Services.Protocols

Imports AWWebSvrCtl.LoginUtility

Imports System.Data.SqlTypes

Imports ObneNia.WXPAY

''' <summary>
''' WebService的调用脚本，System的这个类只实现从数据库中取后台定制的ServerCode，进行Ajax返回绑定的数据
''' </summary>
''' <remarks></remarks>
Partial Public Class sysBRIVEVIOOperate
    Inherits AWWebSvrCtl.SysPageBase

    '此页面是一个Ajax返回页面
    ''' <summary>
    ''' IniForm From the base page
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        ' Set during Init, so it is in place before Page_Load handles the request.
        m_bCheckLogin = True

    End Sub


    ''' <summary>
    ''' Handles one Ajax POST. LoadBasePara reads the XML body and resolves a button id, and
    ''' GetOtherPara fills the parameters. The server script stored for that button is then compiled
    ''' and run with the service, the parameters and the SysBaseAjax reply object; when no script is
    ''' stored, id -1 goes to SendInvoFun instead. Every path writes objAjax as XML and ends the
    ''' response.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sScriptCode As String
        Dim objXML As New XmlDocument
        Dim xmlRoot As XmlElement
        Dim lRet As Integer
        Dim objAjax As SysBaseAjax = New SysBaseAjax '定义AX返回消息

        Dim objPara() As Object

        Dim bScriptRet As Boolean = False  '用户脚本是否已返回（此时只需要返回）

        lRet = LoadBasePara(objXML, xmlRoot)
        ' ReDim(20) gives 21 slots: indices 0 to 19 hold Para1 to Para20 as strings ("" when
        ' absent), and index 20 holds the page itself.
        ReDim objPara(20)

        objPara(0) = GetOtherPara(objXML, xmlRoot, 1)
        objPara(1) = GetOtherPara(objXML, xmlRoot, 2)
        objPara(2) = GetOtherPara(objXML, xmlRoot, 3)
        objPara(3) = GetOtherPara(objXML, xmlRoot, 4)
        objPara(4) = GetOtherPara(objXML, xmlRoot, 5)
        objPara(5) = GetOtherPara(objXML, xmlRoot, 6)
        objPara(6) = GetOtherPara(objXML, xmlRoot, 7)
        objPara(7) = GetOtherPara(objXML, xmlRoot, 8)
        objPara(8) = GetOtherPara(objXML, xmlRoot, 9)
        objPara(9) = GetOtherPara(objXML, xmlRoot, 10)
        objPara(10) = GetOtherPara(objXML, xmlRoot, 11)
        objPara(11) = GetOtherPara(objXML, xmlRoot, 12)
        objPara(12) = GetOtherPara(objXML, xmlRoot, 13)
        objPara(13) = GetOtherPara(objXML, xmlRoot, 14)
        objPara(14) = GetOtherPara(objXML, xmlRoot, 15)
        objPara(15) = GetOtherPara(objXML, xmlRoot, 16)
        objPara(16) = GetOtherPara(objXML, xmlRoot, 17)
        objPara(17) = GetOtherPara(objXML, xmlRoot, 18)
        objPara(18) = GetOtherPara(objXML, xmlRoot, 19)
        objPara(19) = GetOtherPara(objXML, xmlRoot, 20)
        objPara(20) = Me  '传入web page本身

        ' The script receives the reply object in objInfo(0) and fills it; the page serialises it
        ' afterwards.
        Dim objInfo(0) As Object
        objInfo(0) = objAjax

        ' -1 is accepted as well as positive ids: it is the error result of LoadBasePara and also
        ' selects the built-in invoice path below when no script is stored for it.
        If lRet > 0 OrElse lRet = -1 Then
            sScriptCode = GetScriptCode(lRet)
            If sScriptCode.Length > 0 Then
                Dim objScript As New SysScript(True)

                objScript.SourceCode = sScriptCode

                Try
                    '2013.10.31:支持脚本扩散
                    If (G_objService.DB_GetSystemValue(10140).Length > 0) Then  '支持脚本扩展功能"系统整体配置"(10140)
                        ' System value 10140 is a comma-separated list of file names under the
                        ' application's bin folder, each added as a reference for the script. For
                        ' example, "A.dll,B.dll" gives two references, read by 1-based index.
                        Dim strRefPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString + "bin\"
                        For i As Integer = 1 To G_objService.SB_SeperateGetCount(G_objService.DB_GetSystemValue(10140), ",")
                            objScript.AddReference(strRefPath + G_objService.SB_SeperateGetItem(G_objService.DB_GetSystemValue(10140), i, ","))
                        Next
                    End If

                    ' Response.End inside the Try raises ThreadAbortException. bScriptRet lets the
                    ' Catch treat that as the normal end instead of overwriting the reply already
                    ' sent, and the runtime rethrows that exception after the Catch so the request
                    ' still ends.
                    If objScript.Running(G_objService, objPara, objInfo) Then
                        bScriptRet = True

                        Response.Write(objAjax.MakeRetXML())
                        Response.End()

                    Else
                        ' Running returned False; the error reply is written after the Select
                        ' below.
                        objAjax.IsOK = False
                        objAjax.ErrorMessage = "执行动态代码错误!"
                    End If

                Catch ex As System.Exception
                    If bScriptRet Then
                        '前面已运行完，正在返回
                    Else
                        objAjax.IsOK = False
                        objAjax.ErrorMessage = "错误：" + ex.Message + "(BtnID=" + lRet.ToString + ")"
                        G_objService.Sys_WriteDebug("SysAllOperate", "BtnID=" + lRet.ToString + "--" + ex.Message + "--" + ex.GetType.ToString)
                    End If
                End Try


            Else
                ' Reached only when no script text is stored for the button id.
                Select Case lRet
                    Case -1  '向导调用发票查询代码

                        Dim strErrMsg As String = ""
                        ' strErrMsg carries the failure text back; it is returned as the ErrMsg
                        ' reply parameter, not as ErrorMessage.
                        If (SendInvoFun(G_objService, objPara, objInfo, strErrMsg) = True) Then
                            objAjax.IsOK = True
                        Else
                            objAjax.AddRetPara("ErrMsg", strErrMsg)
                            objAjax.IsOK = False
                        End If
                    Case Else
                        objAjax.IsOK = False
                        objAjax.ErrorMessage = "BtnID值装载服务器代码无效（BtnID=" + lRet.ToString + ")"
                End Select
            End If

            Response.Write(objAjax.MakeRetXML())
            Response.End()
        Else
            ' lRet is 0 or below -1 here, which matches no button.
            objAjax.IsOK = False
            objAjax.ErrorMessage = "BtnID值无效"
            Response.Write(objAjax.MakeRetXML())
            Response.End()
        End If
    End Sub


    ''' <summary>
    ''' Returns the trimmed ServerBody for the button id, or "" when no row matches; an empty result
    ''' sends Page_Load to its built-in cases.
    ''' </summary>
    Private Function GetScriptCode(ByVal lBtnID As Integer) As String
        Dim objRec As Recordset

        objRec = G_objService.DB_ExecSelectSQL("Select ServerBody From SysFormListBtn Where FormListBtnID=" + lBtnID.ToString, False)
        If Not objRec.EOF Then
            Return G_objService.SB_MyTrim(objRec.Fields("ServerBody").Value)
        Else
            Return ""
        End If
    End Function
    '装入基本上下文,返回按钮ID或小于0
    Private Function LoadBasePara(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement) As Integer
        ' Any error, such as an unreadable XML body or a failed query, jumps to L0, which appends
        ' the error text to m_strErrorMsg and returns -1.
        On Error GoTo L0

        ' The -1 default stays when the MethodPara root or the OPType element is missing.
        LoadBasePara = -1

        Dim node As XmlNode


        oXML.Load(Request.InputStream)
        oRoot = CType(oXML.SelectSingleNode("MethodPara"), XmlElement)

        If Not oRoot Is Nothing Then
            node = oRoot.SelectSingleNode("OPType") '变换编码OPType-->FormListBtnID
            If Not (node Is Nothing) Then
                LoadBasePara = CType(G_objService.SB_MyVal(node.InnerText), Integer)
            End If

            Dim iAjaxType As Integer = 0 '标记iAjaxType=1,则LoadBasePara=BtnID
            ' When AjaxType is above 0, the OPType value is an InnerIdx and is translated to that
            ' row's FormListBtnID. For example, OPType 5 with AjaxType 1 yields the id of the row
            ' whose InnerIdx is 5; with no such row, 5 is kept.
            node = oRoot.SelectSingleNode("AjaxType")
            If Not (node Is Nothing) Then
                iAjaxType = CType(G_objService.SB_MyVal(node.InnerText), Integer)

                If iAjaxType > 0 Then
                    Dim objRec As adodb.Recordset
                    objRec = G_objService.DB_ExecSelectSQL("Select FormListBtnID From SysFormListBtn Where InnerIdx=" & LoadBasePara, False)
                    If Not (objRec.EOF) Then
                        LoadBasePara = CType(G_objService.SB_MyVal(objRec.Fields("FormListBtnID").Value), Integer)
                    End If
                End If
            End If

        End If

        Exit Function

L0:
        m_strErrorMsg += ErrorToString()
        Return -1
    End Function


    Private Function GetOtherPara(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement, ByVal lParaIdx As Integer) As Object
        Dim node As XmlNode
        ' A missing root gives "" for every index, the same as a missing ParaN element.
        If oRoot Is Nothing Then Return ""
        ' For example, <Para3 Value="x"/> gives "x" for index 3.
        node = oRoot.SelectSingleNode("Para" + lParaIdx.ToString)
        If Not node Is Nothing Then
            GetOtherPara = node.Attributes("Value").InnerText
        Else
            GetOtherPara = ""
        End If
    End Function

    ''' <summary>
    ''' 3DES加密
    ''' </summary>
    ''' <param name="a_strString"></param>
    ''' <param name="a_strKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Encrypt3DES(ByVal a_strString As String, ByVal a_strKey As String) As String
        ' The key is the UTF-8 bytes of a_strKey, so it must encode to 16 or 24 bytes or the
        ' assignment throws. Encryption uses ECB with the provider's default PKCS7 padding, and
        ' the ciphertext is returned as Base64.
        Dim DES As New TripleDESCryptoServiceProvider
        DES.Key = Encoding.UTF8.GetBytes(a_strKey)
        DES.Mode = CipherMode.ECB
        Dim DESEncrypt As ICryptoTransform = DES.CreateEncryptor()
        Dim Buffer As Byte() = Encoding.UTF8.GetBytes(a_strString)
        Encrypt3DES = Convert.ToBase64String(DESEncrypt.TransformFinalBlock(Buffer, 0, Buffer.Length))

    End Function

    ''' <summary>
    ''' 添加属生
    ''' </summary>
    ''' <param name="oXML"></param>
    ''' <param name="oFather"></param>
    ''' <param name="strAttriName"></param>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function XMLMakeAttri(ByVal oXML As XmlDocument, ByVal oFather As XmlNode, ByVal strAttriName As String, ByVal strValue As String) As XmlAttribute
        Dim oSon As XmlAttribute

        oSon = oXML.CreateAttribute(strAttriName)
        oSon.Value = strValue

        oFather.Attributes.Append(oSon)

        Return oSon
    End Function
    ''' <summary>
    ''' 添加节点
    ''' </summary>
    ''' <param name="oXML"></param>
    ''' <param name="oFather"></param>
    ''' <param name="strNodeName"></param>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function XMLMakeItem(ByVal oXML As XmlDocument, ByVal oFather As XmlNode, ByVal strNodeName As String, ByVal strValue As String) As XmlNode

        Dim xodeWk, oRetSon As XmlNode
        ' Both nodes are built on every call, but only one is attached. For an empty value, the
        ' CreateNode element is used (its third argument is the namespace URI, here empty), giving
        ' an element with no text; otherwise the CreateElement node carrying the text is used.
        xodeWk = oXML.CreateNode(XmlNodeType.Element, strNodeName, strValue)

        oRetSon = oXML.CreateElement(strNodeName)
        oRetSon.InnerText = strValue

        If Len(strValue) = 0 Then
            oFather.AppendChild(xodeWk)
            XMLMakeItem = xodeWk
        Else
            oFather.AppendChild(oRetSon)
            XMLMakeItem = oRetSon
        End If

    End Function
    ''' <summary>
    ''' 获取商品税率
    ''' </summary>
    ''' <param name="ltype"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getTax(ByVal ltype As Integer) As Decimal
        '根据商品编码转换成税率
        getTax = 0
        ' Maps the code to a rate: 1 gives 0.06, 2 gives 0.11, 3 gives 0.16, and 0 or any other
        ' code gives 0.
        Select Case ltype
            Case 0
                getTax = 0
            Case 1
                getTax = 0.06D
            Case 2
                getTax = 0.11D
            Case 3
                getTax = 0.16D
            Case Else
        End Select

    End Function


    ''' <summary>
    '''  发票票面 属性值转换
    ''' </summary>
    ''' <param name="strFeeName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConstDim(strFeeName As String) As String
        Dim strSql, strLanguage1 As String
        Dim rcdCode As DataTable
        Dim row As DataRow
        ConstDim = ""

        strLanguage1 = ""
        ' Returns the trimmed Language1 of the list 7100018 row whose Language0 equals strFeeName,
        ' or "" when the table is Nothing or no row matches. Single quotes are doubled to fit the
        ' SQL literal, so O'Neil becomes 'O''Neil'.
        strSql = "select Language1 from SysConst where ListIdx =7100018 and Language0='" & Replace(strFeeName, "'", "''") & "'"
        rcdCode = G_objService.DB_ExecSelectSQLTable(strSql, False)
        If (Not rcdCode Is Nothing) AndAlso rcdCode.Rows.Count > 0 Then
            row = rcdCode.Rows(0)
            strLanguage1 = G_objService.SB_MyTrim(row("Language1"))
        End If

        Return strLanguage1

    End Function

End Class

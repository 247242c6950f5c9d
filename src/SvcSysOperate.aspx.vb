Imports System.Xml

''' <summary>
''' The handler of the service operations (SvcSysOperate.vb): the posted XML
''' &lt;MethodPara&gt;&lt;OPType&gt;function&lt;/OPType&gt;&lt;Para1 Value="..."/&gt;...&lt;/MethodPara&gt; names the
''' function and its parameters; the answer is &lt;XMLMethodRet&gt;&lt;Result&gt;1 or 0&lt;/Result&gt;
''' &lt;ErrMsg&gt;...&lt;/ErrMsg&gt; and what the function adds&lt;/XMLMethodRet&gt;.
''' </summary>
Partial Public Class SvcSysOperate
    ''' <summary>The functions the posted XML may name.</summary>
    Private Shared ReadOnly s_aFunctions() As String = {"MakeConBill", "VanHBLAll", "VanHBLPart", "VanDeleteConDtl", "SetConCode", "SetConCodes",
        "ConCodesCancel", "TakeContainer", "CalTakeContainer", "SetPreAirFee", "PriceCheck", "PriceBack"}

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oDoc As New XmlDocument
        Dim oRoot As XmlElement = Nothing
        Dim oDocRet As New XmlDocument
        Dim oRootRet As XmlElement = oDocRet.CreateElement("XMLMethodRet")
        Dim bRet As Boolean = False
        Dim strOP As String = LoadBasePara(oDoc, oRoot)
        If Array.IndexOf(s_aFunctions, strOP) >= 0 Then
            bRet = CBool(CallByName(Me, strOP, CallType.Method, oDoc, oRoot, oDocRet, oRootRet))
        Else
            m_strErrorMsg = "Load ParaXML Error!" & m_strErrorMsg
        End If
        If oRootRet.SelectSingleNode("Result") Is Nothing Then GetXmlRetBase(oDocRet, oRootRet, bRet, If(bRet, "", m_strErrorMsg))
        oDocRet.AppendChild(oRootRet)
        Response.ContentType = "text/xml"
        Response.Write(oDocRet.OuterXml)
        Response.End()
    End Sub

    ''' <summary>Reads the posted XML; gives the name of the function it calls (OPType), "" when there is none.</summary>
    Private Function LoadBasePara(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement) As String
        Try
            oXML.Load(Request.InputStream)
            oRoot = CType(oXML.SelectSingleNode("MethodPara"), XmlElement)
            If oRoot Is Nothing OrElse oRoot.SelectSingleNode("OPType") Is Nothing Then Return ""
            Return G_objService.SB_MyTrim(oRoot.SelectSingleNode("OPType").InnerText)
        Catch ex As Exception
            m_strErrorMsg = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>The value of parameter lParaIdx (&lt;ParaN Value="..."/&gt;), "" when it is not given.</summary>
    Private Function GetOtherPara(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement, ByVal lParaIdx As Integer) As Object
        Dim oNode As XmlNode = oRoot.SelectSingleNode("Para" & lParaIdx)
        If oNode Is Nothing OrElse oNode.Attributes("Value") Is Nothing Then Return ""
        Return oNode.Attributes("Value").InnerText
    End Function

    Private Sub GetXmlRetBase(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement, ByVal bResult As Boolean, ByVal strShowError As String)
        AddOneElem(oXML, oRoot, "Result", If(bResult, "1", "0"))
        AddOneElem(oXML, oRoot, "ErrMsg", strShowError)
    End Sub

    Private Sub AddOneElem(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement, ByVal strElemName As String, ByVal strValue As String)
        Dim oElem As XmlElement = oXML.CreateElement(strElemName)
        oElem.InnerText = strValue
        oRoot.AppendChild(oElem)
    End Sub
End Class

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Xml.Xsl
Imports AWWebSvrCtl
Imports AWSysPrint
Imports AWSysPrint.SysPrintXML
Imports AWSysPrint.SysPrint
Imports AWSysMonthGrp

''' <summary>
''' Serves print data as XML. Page_Load reads the print parameters from the request, decodes the two
''' text parameters, and passes everything to a SysPrintXML object. It prefixes the result with an
''' XML declaration and streams it back. A new session can be tied to the caller's SSID through a
''' Set-Cookie header.
''' </summary>
Public Class GetDataPrint
    Inherits SysPageBase


#Region " Windows 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        InitializeComponent()
        m_bCheckLogin = False
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_bCheckLogin = False

        Dim nPrtType As Integer = CInt(G_objService.SB_MyVal(Request("PrtType")))
        Dim nPrtTempletIdx As Integer = CInt(G_objService.SB_MyVal(Request("PrtTempletIdx")))
        Dim nPrtMainKey As Integer = CInt(G_objService.SB_MyVal(Request("PrtMainKey")))
        Dim nPrtOtherInt As Integer = CInt(G_objService.SB_MyVal(Request("PrtOtherInt")))
        Dim strPrtOtherStr As String = G_objService.SB_MyTrim(Request("PrtOtherStr"))
        ' The value is Base64 text of a URL-encoded string, so Base64 decoding runs first, then
        ' URL decoding.
        strPrtOtherStr = HttpUtility.UrlDecode(G_objService.SB_Base64Decode(strPrtOtherStr))
        Dim strPrtAttSQL As String = G_objService.SB_Base64Decode(G_objService.SB_MyTrim(Request("PrtAttSQL")))
        ' The same two decoding steps apply here, and the result then passes through
        ' SB_CheckAttSQL.
        strPrtAttSQL = G_objService.SB_CheckAttSQL(HttpUtility.UrlDecode(strPrtAttSQL))
        Dim strSSID As String = G_objService.SB_MyTrim(Request("SSID"))
        ' Only for a fresh session, this sets the ASP.NET session cookie to the URL-encoded SSID.
        If [Page].Session.IsNewSession Then [Page].Response.AddHeader("Set-Cookie", "ASP.NET_SessionId=" + HttpUtility.UrlEncode(strSSID) + ";")
        ' An index of zero or below ends the request with an empty response.
        If nPrtTempletIdx <= 0 Then Exit Sub


        Dim objSysPrintXML As New SysPrintXML
        objSysPrintXML.SetService(G_objService)
        ' The declared encoding comes from the response's ContentEncoding, so the declaration
        ' matches the bytes that are sent.
        Dim strData As String = "<?xml version=""1.0"" encoding=""" + [Page].Response.ContentEncoding.WebName + """ ?>" + objSysPrintXML.GetXMLPrint(nPrtType, nPrtTempletIdx, nPrtMainKey, strPrtAttSQL, nPrtOtherInt, strPrtOtherStr)
        [Page].Response.ContentType = "text/xml"
        [Page].Response.Expires = 0
        [Page].Response.Buffer = False
        [Page].Response.Write(strData)
        ' Response.End stops any further page processing once the XML is written.
        [Page].Response.End()

    End Sub

End Class

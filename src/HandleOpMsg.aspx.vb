Imports System.Web
Imports ObneNia.modGlobal
Imports AWWebSvrCtl
Imports System.Xml
Public Class HandleOpMsg
    Inherits SysPageBase
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        ' Clears the base page's login-check flag in Init, before Load runs, so this page answers
        ' requests that carry no login.
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The Request indexer looks in the query string, form, cookies and server variables, so
        ' UID may come from any of them; the trimmed value is only echoed back inside the message
        ' body.
        Dim strUID As String = G_objService.SB_MyTrim(Request("UID"))
        Dim xmlDoc As XmlDocument
        Dim XmlElementXML As XmlElement

        xmlDoc = New XmlDocument
        XmlElementXML = xmlDoc.CreateElement("XMLMethodRet")

        Dim strBody As String = "[33]条，车号沪A6R216已经发车！" + G_objService.SB_GetTimeNow + " UID=" + strUID
        ' The branches cover seconds 0–59, so the initial body is always replaced: 0–19 gives the
        ' [33] text, 20–39 the [44] text and 40–59 the [55] text; at second 25 the [44] body is
        ' sent.
        Dim iSC As Integer = Now.Second()
        If iSC < 20 Then
            strBody = "[33]条，车号沪A6R216已经发车！" + G_objService.SB_GetTimeNow + " UID=" + strUID
        ElseIf iSC >= 20 And iSC < 40 Then
            strBody = "[44]条，车号沪A6R217已经发车！" + G_objService.SB_GetTimeNow + " UID=" + strUID
        Else
            strBody = "[55]条，车号沪A6R218已经发车！" + G_objService.SB_GetTimeNow + " UID=" + strUID
        End If
        Dim strURL As String = "http://www.baidu.com"
        AddOneElem(xmlDoc, XmlElementXML, "Result", "1")
        AddOneElem(xmlDoc, XmlElementXML, "ErrMsg", "Successfully!")
        AddOneElem(xmlDoc, XmlElementXML, "MsgTitle", "CargoWeb提醒你有未读的信息")
        AddOneElem(xmlDoc, XmlElementXML, "MsgBody", strBody)
        AddOneElem(xmlDoc, XmlElementXML, "MsgURL", strURL)

        ' The root is attached only after its five children are added, giving a flat document of
        ' Result, ErrMsg, MsgTitle, MsgBody and MsgURL.
        xmlDoc.AppendChild(XmlElementXML)
        'utf-8  gb2312
        Response.Charset = "gb2312"
        Response.ContentType = "text/xml"
        Response.Expires = 0
        Response.Buffer = False

        Response.Write(xmlDoc.OuterXml)
        ' Response.End stops the page here by raising ThreadAbortException.
        Response.End()
    End Sub
    ''' <summary>
    ''' Creates the element through the owning document, sets InnerText so the value is XML-escaped,
    ''' and appends it to the given root.
    ''' </summary>
    Private Sub AddOneElem(ByRef oXML As XmlDocument, ByRef oRoot As XmlElement, ByVal strElemName As String, ByVal strValue As String)
        Dim oElem As XmlElement
        oElem = oXML.CreateElement(strElemName)
        oElem.InnerText = strValue
        oRoot.AppendChild(oElem)
    End Sub
End Class

' Seeds the input controls with fixed sample values on the first request; on a save click it logs
' the query SQL and two dates, then echoes five control values into the response.
Partial Public Class TestCtl
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Seeding only outside postbacks keeps the user's edits from being overwritten before the
        ' save handler reads them.
        If Not IsPostBack Then
            ctStkGetType.Value = 5
            chkObjTypeIdx.Value = 5
            CtlMT4.Value = "00006"
            nmTrkQty.Value = 100.0
            dtTrkParkDate.Value = CDate("2008-08-08")
        End If
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As System.EventArgs) Handles BtnSave.ServerClick
        G_objService.Sys_WriteDebug("AttSQL", CtlQuery2.GetQrySQL)
        G_objService.Sys_WriteDebug("MyDate", CStr(dtTrkParkDate.Value))
        G_objService.Sys_WriteDebug("MyTime", CStr(dtTrkRetDate.Value))
        ' Values are HTML-encoded so typed text shows literally rather than being parsed as
        ' markup.
        Response.Write("StkGetType=" & Server.HtmlEncode(CStr(ctStkGetType.Value)) & "<BR>")
        Response.Write("ObjTypeIdx=" & Server.HtmlEncode(CStr(chkObjTypeIdx.Value)) & "<BR>")
        Response.Write("CtlMT4=" & Server.HtmlEncode(CStr(CtlMT4.Value)) & "<BR>")
        Response.Write("nmTrkQty=" & Server.HtmlEncode(CStr(nmTrkQty.Value)) & "<BR>")
        Response.Write("dtTrkParkDate=" & Server.HtmlEncode(CStr(dtTrkParkDate.Value)) & "<BR>")
    End Sub

End Class

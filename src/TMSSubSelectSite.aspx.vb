''' <summary>
''' Dialog page that keeps the FunExec request value, fills the site field from the SiteNo request
''' value, and makes save run DoOK.
''' </summary>
Public Class TMSSubSelectSite
    Inherits AWWebSvrCtl.SysPageBase
    Public strFunExec As String = ""
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strFunExec = G_objService.SB_MyTrim(Request("FunExec"))
        mtStockSiteNo.Value = G_objService.SB_MyTrim(Request("SiteNo"))
        BtnSave.ClickFunction = "DoOK()"
    End Sub

End Class

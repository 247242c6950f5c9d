''' <summary>
''' Dialog page that keeps the FunExec request value, presets the stock type field to 1, and makes
''' save run DoOK.
''' </summary>
Public Class TMSSubOPChgStkType
    Inherits AWWebSvrCtl.SysPageBase
    Public strFunExec As String = ""
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strFunExec = G_objService.SB_MyTrim(Request("FunExec"))
        ctStockItemStkType.Value = 1
        BtnSave.ClickFunction = "DoOK()"
    End Sub

End Class

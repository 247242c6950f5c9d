Option Strict On
Option Explicit On

Partial Public Class TMSUpTruckSigendQuantity
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents dtOrderNode9Date As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents CtlGridEdit1 As Global.AWWebSvrCtl.CustomControls.CtlGridEdit
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class

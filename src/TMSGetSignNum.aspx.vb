Imports Tatium.SysInterface
Imports System.Web.UI.WebControls
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports Tatium.AWB2C

''' <summary>
''' Asks the EDI interface to run the TMS.SignDeliverybill method for a date range chosen on the
''' page. First load defaults the range to the three days ending now. The save click formats both
''' dates as yyyy-MM-dd, passes start and end through the request's KeyID and MainKey fields, and
''' reports the outcome in m_strErrorMsg.
''' </summary>
Public Class TMSGetSignNum
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents dtstartDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtendDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    Public lok As Integer = 0

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then

            ' Example: loading at 10:00 on the 10th gives a start of 10:00 on the 7th; the time
            ' part is dropped later by the yyyy-MM-dd format.
            dtstartDate.Value = Now().AddDays(-3)
            dtendDate.Value = Now()
        End If
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        Dim oEDI As New EDIInterface
        oEDI.SetService(G_objService)
        Dim oRec As New EDIReceive
        Dim oResult As New EDIResult

        oRec.Method = "TMS.SignDeliverybill"

        ' Only the calendar day of each end reaches the EDI call, so two values on the same day
        ' send identical strings.
        oRec.KeyID = dtstartDate.Value.ToString("yyyy-MM-dd")
        oRec.MainKey = dtendDate.Value.ToString("yyyy-MM-dd")


        ' Both branches set lok to 1, so only the message tells success from failure.
        If oEDI.EDIExecMethod(oRec, oResult) = False Then
            m_strErrorMsg = "同步入库单失败，" & oResult.ErrorMessage
            lok = 1
        Else
            m_strErrorMsg = "同步入库单成功"
            lok = 1
        End If
    End Sub
End Class

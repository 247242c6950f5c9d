' On postback, counts SvcHBill rows grouped by MTSection section name, skipping rows with
' DeleteFlag 1 or a non-positive HBillID, filtered by the AttSQL text and any CtlQuery1
' conditions, and binds the counts with a total row to CtlListViewMy1.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Public Class FMSBusinessdepartment
    Inherits AWWebSvrCtl.SysPageBase

    Dim strCaption As String
    Protected JsonString As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strAttSQL As String

        strAttSQL = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim intQueryIndex As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("QueryIndex")))
        If intQueryIndex > 0 Then
            CtlQuery1.QryIdx = intQueryIndex
        End If
        CtlListViewMy1.DoNewUpdate = AWWebSvrCtl.SQLBuild.EnuSQLDefaultSecurityLevel.User_UserGroup

        strCaption = "业务部门[1000/0],票数[1000/1]"

        If Not IsPostBack Then
            ' Nothing is counted on the first request.
            CtlListViewMy1.Running = False
        Else
            If CtlQuery1.GetQrySQL.Length > 0 Then
                strAttSQL = strAttSQL & CtlQuery1.GetQrySQL
            End If

            Dim dt As DataTable

            Dim strSQL As String
            strSQL = "select MTSection.SectionNameC, COUNT(*) 票数   "
            strSQL += "from SvcHBill,MTSection,svcordercustomer "
            ' The filter text is spliced in just before GROUP BY, so it must begin with its own
            ' connective such as " and"; with no query conditions the AttSQL text alone filters.
            strSQL += "where   SvcHBill.SectionNo = MTSection .SectionNo and SvcHBill.OrderCustomerID=svcordercustomer.ordercustomerid and  SvcHBill.HBillID>0 and SvcHBill.DeleteFlag!=1 " & strAttSQL & " group by MTSection.SectionNameC   "

            dt = G_objService.DB_ExecSelectSQLTable(strSQL, False)

            If dt.Rows.Count > 0 Then
                Dim dtTotal As DataRow = dt.NewRow()
                dtTotal.Item(0) = ""
                ' The total row has a blank name and the sum of all counts, rounded to two places
                ' and taken before the row is added.
                dtTotal.Item(1) = Math.Round(dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(1))), 2)
                dt.Rows.Add(dtTotal)
                CtlListViewMy1.SetData(dt, True)
            Else
                CtlListViewMy1.Running = False
            End If
        End If

        CtlListViewMy1.CaptionString = strCaption
    End Sub

End Class

Imports AWCRMBase
Imports AWWebSvrCtl
Imports System.Data.DataTable
Imports System.Math
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page

''' <summary>
''' Lists service order bills that match the filters in the request, newest first, with a record
''' count.
''' </summary>
Public Class QueryTMSOrderBillResult
    Inherits AWWebSvrCtl.SysPageBase
    Protected strOpenID As String
    Dim strCarrierNo As String
    Dim strMainNo As String
    Dim strDeliveryPortName As String
    Dim strJCNo As String
    Dim strNo As String
    Dim strFromDate As String
    Dim strToDate As String
    Public strErrorMsg As String

    ''' <summary>
    ''' Reads and trims each filter from the request, turns the non-empty ones into a string of
    ''' extra conditions that each start with " And", and passes that string to ProcessData to be
    ''' appended to a fixed WHERE clause.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        strOpenID = Request("OpenID")
        Dim ck_cookie As HttpCookie = Request.Cookies("TatiumSoft")
        strCarrierNo = G_objService.SB_MyTrim(Request("CarrierNo"))
        strMainNo = G_objService.SB_MyTrim(Request("MainNo"))
        strDeliveryPortName = G_objService.SB_MyTrim(Request("DeliveryPortName"))
        strJCNo = G_objService.SB_MyTrim(Request("JCNo"))
        strNo = G_objService.SB_MyTrim(Request("No"))
        strFromDate = G_objService.SB_MyTrim(Request("FromDate"))
        strToDate = G_objService.SB_MyTrim(Request("ToDate"))
        Dim strAttSQL As String = ""
        If strCarrierNo <> "" Then
            strAttSQL += " "
        End If
        If strMainNo <> "" Then
            ' Matches any customer code that contains the text. Doubling each single quote keeps
            ' the value inside the SQL literal, so O'Neil becomes 'O''Neil'.
            strAttSQL += " And SvcOrderCustomer.CustomerCode Like '%" & Replace(strMainNo, "'", "''") & "%'"
        End If
        If strDeliveryPortName <> "" Then
            strAttSQL += " "
        End If
        If strNo <> "" Then
            ' LinerNo must equal the text exactly, unlike the partial match on the customer code.
            strAttSQL += " And SvcOrderBill.LinerNo = '" & Replace(strNo, "'", "''") & "'"
        End If
        ' The date bounds are inclusive, and each one is applied only when it was supplied, so the
        ' range can be open at either end.
        If strFromDate <> "" Then
            strAttSQL += " And SvcOrderBill.MakingDate>='" & Replace(strFromDate, "'", "''") & "'"
        End If
        If strToDate <> "" Then
            strAttSQL += " And SvcOrderBill.MakingDate<='" & Replace(strToDate, "'", "''") & "'"
        End If
        ProcessData(strAttSQL)
    End Sub

    ''' <summary>
    ''' Builds a DataTable whose twelve columns are declared in the same order as the twelve fields
    ''' in the SELECT list, fills it from the query, and binds it to the repeater. Some column names
    ''' differ from their fields: CustomerNo is paired with MTObject.ObjectNameC and LinerNo with
    ''' LinerNameC.
    ''' </summary>
    Private Sub ProcessData(ByVal strAttSQL As String)
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("ID", GetType(Integer)))
        dt.Columns.Add(New DataColumn("CustomerNo", GetType(String)))
        dt.Columns.Add(New DataColumn("MakingDate", GetType(String)))
        dt.Columns.Add(New DataColumn("QuantityCount", GetType(String)))
        dt.Columns.Add(New DataColumn("WeightCount", GetType(String)))
        dt.Columns.Add(New DataColumn("VolumnCount", GetType(String)))
        dt.Columns.Add(New DataColumn("ArriveDate", GetType(String)))
        dt.Columns.Add(New DataColumn("OverDate", GetType(String)))
        dt.Columns.Add(New DataColumn("LinerNo", GetType(String)))
        dt.Columns.Add(New DataColumn("LoadAreaNo", GetType(String)))
        dt.Columns.Add(New DataColumn("DestAreaNo", GetType(String)))
        dt.Columns.Add(New DataColumn("CustomerCode", GetType(String)))

        ' Bills join to port, customer, quantity and object with inner joins, so a bill is dropped
        ' if any of those rows is missing. The *= operators are outer joins, so a bill stays even
        ' when it has no matching liner or load or delivery area.
        Dim strSQL As String = "Select SvcOrderBill.OrderBillID,MTObject.ObjectNameC,SvcOrderBill.MakingDate,QuantityCount,WeightCount,VolumnCount,ArriveDate,OverDate,LinerNameC,LoadArea.AreaNameC,DeliArea.AreaNameC,SvcOrderCustomer.CustomerCode From SvcOrderBill,SvcOrderPort,SvcOrderCustomer,SvcOrderQuantity,MTObject,MTLiner,MTArea As LoadArea,MTArea As DeliArea Where SvcOrderBill.OrderPortID=SvcOrderPort.OrderPortID And SvcOrderBill.OrderCustomerID=SvcOrderCustomer.OrderCustomerID And SvcOrderBill.OrderQuantityID=SvcOrderQuantity.OrderQuantityID And SvcOrderCustomer.CustomerNo=MTObject.ObjectNo And SvcOrderBill.LinerNo*=MTLiner.LinerNo And SvcOrderPort.LoadAreaNo*=LoadArea.AreaNo And SvcOrderPort.DestAreaNo*=DeliArea.AreaNo "
        ' When no filters were given, strAttSQL is empty and only the join conditions apply.
        strSQL = strSQL & " " & strAttSQL
        strSQL = strSQL & " Order By SvcOrderBill.MakingDate Desc"
        Dim rs As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
        modGlobal.MakeRsToTableAndCvtConst(G_objService, dt, rs, "", 0, False)
        rDataList.DataSource = dt
        rDataList.DataBind()
        ' Shows zero when no rows match.
        labRecordCount.Text = dt.Rows.Count
    End Sub

End Class

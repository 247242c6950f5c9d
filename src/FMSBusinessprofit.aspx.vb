Imports System.Data
Imports AWSysWeb
Imports AWWebSvrCtl

Partial Public Class FMSBusinessprofit
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Comma-separated column headings, one entry per result column in the same order as the SELECT
    ''' list. The list view maps them by position, so adding or moving a SELECT column needs a
    ''' matching edit here.
    ''' </summary>
    Dim strCaption As String
    Protected JsonString As String = ""
    Protected Sub Page_Load(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles Me.Load

        ' strAttSQL holds the extra filter text. It is pasted straight after other conditions in
        ' four subqueries and in the outer WHERE, so it must be empty or begin with a connector
        ' such as AND.
        Dim strAttSQL As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim intQryIndex As Integer = G_objService.SB_MyVal(Request.QueryString("QueryIndex"))

        ' A value of zero or less leaves the query control on its own default query.
        If intQryIndex > 0 Then
            CtlQuery1.QryIdx = intQryIndex
        End If

        CtlListViewMy1.DoNewUpdate = G_DoNewUpdate


        strCaption = "JOBNO[2500/0],委托客户[2500/0],接单分公司[2500/0],危险品票数[1000/1],20整[1000/1],40整[1000/1],20拼[1000/1],40拼[1000/1],件数整[1300/1],件数拼[1300/1],重量整[1300/1],重量拼[1300/1]," & _
                     "体积整[1300/1],体积拼[1300/1],TEU[1000/1],计费重量[1000/1]"
        ' On the first GET the list is only switched off and no SQL is run; the report is built
        ' only on postback, after the user has submitted criteria.
        If Not IsPostBack Then
            CtlListViewMy1.Running = False
            Exit Sub
        End If

        ' Criteria from the query control are appended once to strAttSQL. That makes the same
        ' filter apply to every subquery and to the outer query, so their counts stay consistent.
        If CtlQuery1.GetQrySQL.Length > 0 Then
            strAttSQL += CtlQuery1.GetQrySQL
        End If

        Dim dt As New DataTable
        Dim strSQLSELECT As String = ""
        ' Column 3 counts joined rows whose CargoType is 1 or 3. Columns 4 to 7 come from the GP
        ' subqueries, and ISNULL turns a MasterCode with no matching containers into 0.
        strSQLSELECT = "SELECT svchbill.MasterCode,CUSTOMEROBJECT.OBJECTNAMEC,MTDepartment.departmentNamec,sum(case when SvcOrderQuantity.CargoType=1 or SvcOrderQuantity.CargoType=3 then 1 else 0 end ) aa,ISNULL(GP2.G2,0),ISNULL(GP4.G4,0),ISNULL(GP2s.G2s,0),ISNULL(GP4s.G4s,0),"


        ' Each measure is split into a FCLFlag 0 column and a FCLFlag 1 column. isnull(...,0) puts
        ' orders with no flag into the 0 column.
        strSQLSELECT += "Convert(int,SUM((case when isnull(OMSLSOrder.FCLFlag,0) =0 then ISNULL(SVCHBILL.PREQTY,0) else 0 end))) d,Convert(int,SUM((case when isnull(OMSLSOrder.FCLFlag,0) =1 then ISNULL(SVCHBILL.PREQTY,0) else 0 end))) d1,"
        strSQLSELECT += "Convert(decimal(18,2),SUM( (case when isnull(OMSLSOrder.FCLFlag,0) =0 then ISNULL(SVCHBILL.PREWT,0) else 0 end))) e,Convert(decimal(18,2),SUM( (case when isnull(OMSLSOrder.FCLFlag,0) =1 then ISNULL(SVCHBILL.PREWT,0) else 0 end))) e1,"
        strSQLSELECT += "Convert(decimal(18,3),SUM((case when isnull(OMSLSOrder.FCLFlag,0) =0 then ISNULL(SVCHBILL.PREVOL,0) else 0 end))) f ,Convert(decimal(18,3),SUM((case when isnull(OMSLSOrder.FCLFlag,0) =1 then ISNULL(SVCHBILL.PREVOL,0) else 0 end))) f1"

        strSQLSELECT += ",SUM(SVCORDERSEA.CONTAINERCOUNT),PreFeeWeightCount FROM SVCHBILL "


        strSQLSELECT += " LEFT JOIN SVCORDERSEA ON SVCHBILL.ORDERSEAID =SVCORDERSEA.ORDERSEAID"
        strSQLSELECT += " LEFT JOIN SVCORDERQUANTITY ON SVCHBILL.ORDERSUBQTYID=SVCORDERQUANTITY.ORDERQUANTITYID   "
        strSQLSELECT += " LEFT JOIN SVCORDERCUSTOMER ON SVCHBILL.ORDERCUSTOMERID =SVCORDERCUSTOMER.ORDERCUSTOMERID LEFT JOIN  MTOBJECT AS CUSTOMEROBJECT ON SVCORDERCUSTOMER.CUSTOMERNO = CUSTOMEROBJECT.OBJECTNO "

        ' Each of the four derived tables counts container rows per MasterCode for one combination
        ' of FCLFlag (0 or 1) and EQUALTOCOUNT (1 or 2). GP2 is flag 0 with size 1, GP4 is flag 0
        ' with size 2, GP2s is flag 1 with size 1, and GP4s is flag 1 with size 2.
        strSQLSELECT = strSQLSELECT & " LEFT JOIN (SELECT COUNT(SVCCONBILL.CONTAINERTYPENO) G2,svcHBill.MasterCode FROM SVCCONBILL,MTCONTAINERTYPE,SVCHBILL,OMSLSOrder,SvcOrderCustomer WHERE   SVCCONBILL.CONTAINERTYPENO =MTCONTAINERTYPE.CONTAINERTYPENO AND SVCCONBILL.HBILLID =SVCHBILL.HBILLID and SvcOrderCustomer.OrderCustomerID=SvcHBill.OrderCustomerID  and OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID and OMSLSOrder.FCLFlag=0 AND SVCHBILL.DELETEFLAG =0  AND SVCHBILL.HBILLID>0 AND MTCONTAINERTYPE.EQUALTOCOUNT=1 " & _
                     strAttSQL & _
                     " GROUP BY svcHBill.MasterCode)GP2 ON GP2.MasterCode =SvcHBill.MasterCode"

        strSQLSELECT = strSQLSELECT & "  LEFT JOIN (SELECT COUNT(SVCCONBILL.CONTAINERTYPENO) G4,svcHBill.MasterCode FROM SVCCONBILL,MTCONTAINERTYPE,SVCHBILL,OMSLSOrder,SvcOrderCustomer WHERE    SVCCONBILL.CONTAINERTYPENO =MTCONTAINERTYPE.CONTAINERTYPENO AND SVCCONBILL.HBILLID =SVCHBILL.HBILLID and SvcOrderCustomer.OrderCustomerID=SvcHBill.OrderCustomerID and OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID and OMSLSOrder.FCLFlag=0 AND SVCHBILL.DELETEFLAG =0  AND SVCHBILL.HBILLID>0 AND MTCONTAINERTYPE.EQUALTOCOUNT=2 " & _
                     strAttSQL & _
                     " GROUP BY svcHBill.MasterCode)GP4 ON GP4.MasterCode =SvcHBill.MasterCode"

        strSQLSELECT = strSQLSELECT & "   LEFT JOIN (SELECT COUNT(SVCCONBILL.CONTAINERTYPENO) G2s,svcHBill.MasterCode FROM SVCCONBILL,MTCONTAINERTYPE,SVCHBILL,OMSLSOrder,SvcOrderCustomer WHERE    SVCCONBILL.CONTAINERTYPENO =MTCONTAINERTYPE.CONTAINERTYPENO AND SVCCONBILL.HBILLID =SVCHBILL.HBILLID and SvcOrderCustomer.OrderCustomerID=SvcHBill.OrderCustomerID and OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID and OMSLSOrder.FCLFlag=1 AND SVCHBILL.DELETEFLAG =0  AND SVCHBILL.HBILLID>0 AND MTCONTAINERTYPE.EQUALTOCOUNT=1 " & _
                     strAttSQL & _
                     " GROUP BY svcHBill.MasterCode)GP2s ON GP2s.MasterCode =SvcHBill.MasterCode"

        strSQLSELECT = strSQLSELECT & " LEFT JOIN (SELECT COUNT(SVCCONBILL.CONTAINERTYPENO) G4s,svcHBill.MasterCode FROM SVCCONBILL,MTCONTAINERTYPE,SVCHBILL,OMSLSOrder,SvcOrderCustomer WHERE    SVCCONBILL.CONTAINERTYPENO =MTCONTAINERTYPE.CONTAINERTYPENO AND SVCCONBILL.HBILLID =SVCHBILL.HBILLID and SvcOrderCustomer.OrderCustomerID=SvcHBill.OrderCustomerID  and OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID and OMSLSOrder.FCLFlag=1 AND SVCHBILL.DELETEFLAG =0  AND SVCHBILL.HBILLID>0 AND MTCONTAINERTYPE.EQUALTOCOUNT=2 " & _
                     strAttSQL & _
                     " GROUP BY svcHBill.MasterCode)GP4s ON GP4s.MasterCode =SvcHBill.MasterCode"

        strSQLSELECT += "  left join MTDepartment on MTDepartment.departmentNo=svchbill.departmentNo"
        strSQLSELECT += "  left join OMSLSOrder on OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID"
        strSQLSELECT = strSQLSELECT & "  WHERE  SVCHBILL.DELETEFLAG<>1  and CUSTOMEROBJECT.ValidFlag=1 AND SVCHBILL.HBILLID>0   " & strAttSQL

        ' The subquery counts and PreFeeWeightCount appear in the SELECT without aggregation, so
        ' they must be grouped. A MasterCode with two different PreFeeWeightCount values therefore
        ' yields two rows.
        strSQLSELECT += " GROUP BY SVCHBILL.MasterCode,CUSTOMEROBJECT.OBJECTNAMEC,MTDepartment.DepartmentNameC,GP2s.G2s,GP2.G2,GP4.G4,GP4s.G4s,SVCHBILL.PreFeeWeightCount"
        dt = G_objService.DB_ExecSelectSQLTable(strSQLSELECT)
        ' If nothing matches, no total row is built and the list is switched off.
        If dt.Rows.Count > 0 Then
            Dim dr As DataRow = dt.NewRow
            ' The total row labels column 0 and blanks the two text columns. Columns 3 to 15 hold
            ' sums.
            dr(0) = "Total:"
            dr(1) = ""
            dr(2) = ""
            ' Each sum runs before dr is added at the Rows.Add call below, so the total never
            ' includes itself. For example, column 3 values of 2 and 3 give a total of 5.
            dr(3) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(3)))
            dr(4) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(4)))
            dr(5) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(5)))
            dr(6) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(6)))
            dr(7) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(7)))
            dr(8) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(8)))
            dr(9) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(9)))
            dr(10) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(10)))
            dr(11) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(11)))
            dr(12) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(12)))
            dr(13) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(13)))
            dr(14) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(14)))
            dr(15) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(15)))
            dt.Rows.Add(dr)

            ' The table is passed with its total row already appended as the last row.
            CtlListViewMy1.SetData(dt, True)
        Else
            CtlListViewMy1.Running = False

        End If
        ' The caption is set on every postback, whether or not data was found.
        CtlListViewMy1.CaptionString = strCaption

    End Sub

End Class

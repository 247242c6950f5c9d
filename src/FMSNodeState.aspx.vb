Option Explicit On
Option Strict On
Public Class FMSNodeState
    Inherits AWWebSvrCtl.SysPageBase
    Dim strCaption As String
    Protected JsonString As String = ""
    ''' <summary>
    ''' As in the lock-sheet page, the query runs only on a postback, and the first load leaves the
    ''' list view idle.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strAttSQL As String
        Dim IntQueryIndex As Integer
        ' The checked AttSQL text and any query-control SQL are appended straight after the WHERE
        ' conditions, so any non-empty text must start with a connector such as " and".
        strAttSQL = G_objService.SB_CheckAttSQL(Request.QueryString.Item("AttSQL"))
        IntQueryIndex = CInt(G_objService.SB_MyVal(Request.QueryString.Item("QueryIndex")))
        If IntQueryIndex > 0 Then
            Me.CtlQuery1.QryIdx = IntQueryIndex
        End If
        Me.CtlListViewMy1.DoNewUpdate = 936
        strCaption = "海空运[1000/0],进出口[1000/0],总票数[1500/1],接单[1200/1],抵港[1200/1],抽单[1200/1],配舱[1200/1],放行[1200/1],结算[1200/1],出运[1200/1],完成[1200/1],作废[1200/1]"
        If Not Page.IsPostBack Then
            Me.CtlListViewMy1.Running = False
        Else
            If CtlQuery1.GetQrySQL().Length > 0 Then strAttSQL += CtlQuery1.GetQrySQL()
            Dim Data As New DataTable
            ' Columns 3 to 10 count bills not deleted whose StatusHBillType is 0, 10, 20 and so on
            ' up to 70, and column 11 counts bills with DeleteFlag 1.
            Dim SQL As String = "select (case when SVCHBILL.AIRSEATYPE=0 then '海运' when  SVCHBILL.AIRSEATYPE=3 then '跨流程' else '空运' end ),(case when SVCHBILL.IMEXTYPE=0 then '出口' when  SVCHBILL.IMEXTYPE=3 then '单项报关' when  SVCHBILL.IMEXTYPE=4 then '单项仓储' when  SVCHBILL.IMEXTYPE=5 then '单项内贸' else'进口' end),COUNT(imextype),sum(case when StatusHBillType =0 and DeleteFlag=0 then  1 else 0 end),sum(case when StatusHBillType =10 and DeleteFlag=0 then  1 else 0 end),sum(case when StatusHBillType =20 and DeleteFlag=0 then  1 else 0 end), " _
                & "sum(case when StatusHBillType =30 and DeleteFlag=0 then  1 else 0 end),sum(case when StatusHBillType =40 and DeleteFlag=0 then  1 else 0 end),sum(case when StatusHBillType =50 and DeleteFlag=0 then  1 else 0 end)," _
                & "sum(case when StatusHBillType =60 and DeleteFlag=0 then  1 else 0 end),sum(case when StatusHBillType =70 and DeleteFlag=0 then  1 else 0 end),sum(case when DeleteFlag=1 then  1 else 0 end)"

            ' The WHERE clause has no DeleteFlag filter, so COUNT includes deleted bills. A group
            ' of five bills with one deleted shows 5 in the total, 1 in the last column and at
            ' most 4 across the status columns. Bills whose status is outside 0 to 70 count only
            ' in the total.
            SQL += " from SvcHBill where SvcHBill.HBillID>0  and AirSeaType<>-1 " & strAttSQL & ""
            SQL += "  group by SvcHBill.AirSeaType,SvcHBill.ImExType order by AirSeaType,ImExType"

            Data = G_objService.DB_ExecSelectSQLTable(SQL, False)
            ' Each label must match the CASE output joined by "-", because missing pairs are found
            ' by comparing the trimmed first two columns in that form.
            Dim strTypeReg As String = "海运-出口/海运-进口/空运-进口/空运-出口/跨流程-单项报关/跨流程-单项仓储/跨流程-单项内贸"
            Dim regs As List(Of String) = strTypeReg.Split(CChar("/")).ToList()
            regs.ForEach(Sub(r)
                             If Not Data.AsEnumerable.Select(Function(a) G_objService.SB_MyTrim(a.Item(0)) + "-" + G_objService.SB_MyTrim(a.Item(1))).ToArray.Contains(r) Then
                                 ' Each missing pair is added with its two labels followed by
                                 ' zeros, so every one of the seven pairs shows in the grid.
                                 Data.Rows.Add(r.Split(CChar("-"))(0), r.Split(CChar("-"))(1), 0, 0, 0, 0, 0, 0, 0, 0)
                             End If
                         End Sub)
            If Data.Rows.Count > 0 Then
                ' The sums for columns 2 to 11 are taken before the total row is added, so it
                ' never counts itself. For example, two rows with 3 and 5 in column 2 give a total
                ' of 8.
                Dim dr As DataRow = Data.NewRow
                dr.Item(0) = "Total:"
                dr.Item(1) = ""
                dr.Item(2) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(2)))
                dr.Item(3) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(3)))
                dr.Item(4) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(4)))
                dr.Item(5) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(5)))
                dr.Item(6) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(6)))
                dr.Item(7) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(7)))
                dr.Item(8) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(8)))
                dr.Item(9) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(9)))
                dr.Item(10) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(10)))
                dr.Item(11) = Data.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r.Item(11)))
                Data.Rows.Add(dr)
                Me.CtlListViewMy1.SetData(Data, True)
            Else
                Me.CtlListViewMy1.Running = False
            End If
        End If
        ' The caption is set on every request, whether or not it is a postback.
        CtlListViewMy1.CaptionString = strCaption

    End Sub
End Class

' Builds dashboard figures from T-SQL aggregates. It produces overall weights for orders with
' OBLInnerType 182, cargo weight split by two section numbers, and car-bill weight split into one
' department/operation-type bucket and everything else. The same car-bill split is also computed
' per month for the last six full months and per day for the last seven days. Page_Load calls the
' five builders in turn; each one rebuilds the shared strSQL, runs it through
' G_objService.DB_ExecSelectSQLTable into the shared ObjData, and copies the first row or the
' matching rows into public Integer fields. The builders do not depend on one another, since each
' resets strSQL first, and any field whose query yields no table, no row or no matching row keeps
' its initial value.
Imports System.Data

Public Class Board
    Inherits AWWebSvrCtl.SysPageBase
    '工作量
    Public lCargoItemWT As Integer = 0
    ''' <summary>
    ''' Together with lCargoItemWT above and lTransItemWT below, holds the three totals read by
    ''' MakeVisualizeData1.
    ''' </summary>
    Public lTotalWt As Integer = 0
    Public lTransItemWT As Integer = 0
    '分口
    Public lCargoItemWT1 As Integer = 0
    Public lCargoItemWT2 As Integer = 0
    '实际发车
    Public lCarTotalWT1 As Integer = 0
    Public lCarTotalWT2 As Integer = 0
    '港作自營
    Public lSelfEmployed1 As Integer = 0
    Public lOutsourcing1 As Integer = 0
    Public lSelfEmployed2 As Integer = 0
    Public lOutsourcing2 As Integer = 0
    Public lSelfEmployed3 As Integer = 0
    Public lOutsourcing3 As Integer = 0
    Public lSelfEmployed4 As Integer = 0
    Public lOutsourcing4 As Integer = 0
    Public lSelfEmployed5 As Integer = 0
    Public lOutsourcing5 As Integer = 0
    Public lSelfEmployed6 As Integer = 0
    Public lOutsourcing6 As Integer = 0

    ''' <summary>
    ''' Daily slots filled by MakeVisualizeData5; slot 1 is seven days before today and slot 7 is
    ''' yesterday.
    ''' </summary>
    Public ldSelfEmployed1 As Integer = 0
    Public ldOutsourcing1 As Integer = 0
    Public ldSelfEmployed2 As Integer = 0
    Public ldOutsourcing2 As Integer = 0
    Public ldSelfEmployed3 As Integer = 0
    Public ldOutsourcing3 As Integer = 0
    Public ldSelfEmployed4 As Integer = 0
    Public ldOutsourcing4 As Integer = 0
    Public ldSelfEmployed5 As Integer = 0
    Public ldOutsourcing5 As Integer = 0
    Public ldSelfEmployed6 As Integer = 0
    Public ldOutsourcing6 As Integer = 0
    Public ldSelfEmployed7 As Integer = 0
    Public ldOutsourcing7 As Integer = 0

    ''' <summary>
    ''' Date labels for the daily slots, numbered in reverse: strDay7 is the date seven days ago and
    ''' pairs with slot 1, while strDay1 is yesterday and pairs with slot 7.
    ''' </summary>
    Public strDay1 As String = ""
    Public strDay2 As String = ""
    Public strDay3 As String = ""
    Public strDay4 As String = ""
    Public strDay5 As String = ""
    Public strDay6 As String = ""
    Public strDay7 As String = ""

    ''' <summary>
    ''' Query text and result shared by all builders; each builder overwrites both, so after
    ''' Page_Load they hold only the last query's data.
    ''' </summary>
    Private strSQL As String = ""
    Private ObjData As DataTable = Nothing

    ''' <summary>
    ''' There is no postback check, so every request recomputes all figures from the database.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MakeVisualizeData1()
        MakeVisualizeData2()
        MakeVisualizeData3()
        MakeVisualizeData4()
        MakeVisualizeData5()
    End Sub
    '工作量
    Public Sub MakeVisualizeData1()
        ' Sums cargo, container-bill and transfer weights over all type-182 orders and returns
        ' them as a single row.
        strSQL = ""
        strSQL += vbCrLf & "Select "
        strSQL += vbCrLf & "	ISNULL(SUM(c.CargoItemWT),0) As 'CargoItemWT'"
        strSQL += vbCrLf & "	,ISNULL(sum(b.TotalWt),0) As 'TotalWt'"
        strSQL += vbCrLf & "	,ISNULL(sum(t.TransItemWT),0) As 'TransItemWT'"
        strSQL += vbCrLf & "From "
        ' Each detail table is summed per OrderBillID in its own derived table before joining, so
        ' an order with several cargo items, container bills or transfer items adds each sum once
        ' instead of being multiplied by the join. The inner join keeps only orders that have
        ' cargo items, and only items with a non-empty CargoItemCodeNo add weight.
        strSQL += vbCrLf & "	SvcOrderBill Inner Join (Select OrderBillID, SUM(Case When  CargoItemCodeNo<>'' Then CargoItemWT else 0 End) As CargoItemWT From TrkCargoItem Group By OrderBillID) c On SvcOrderBill.OrderBillID = c.OrderBillID"
        ' The left joins keep orders that have no container bills or transfer items; their NULL
        ' sums are skipped by SUM, and the outer ISNULL yields 0 when nothing matches at all.
        strSQL += vbCrLf & "	Left Join (Select OrderBillID, SUM(TotalWt) As TotalWt From SvcConBill Group By OrderBillID) b On SvcOrderBill.OrderBillID = b.OrderBillID"
        ' Transfer items reach their order through TrkCargoItem, joined on TrkCargoItemID.
        strSQL += vbCrLf & "	Left Join (Select TrkCargoItem.OrderBillID, SUM(TransItemWT) As TransItemWT From TrkCargoItem Inner Join TrkTransItem On TrkCargoItem.TrkCargoItemID = TrkTransItem.TrkCargoItemID Group By TrkCargoItem.OrderBillID) t On SvcOrderBill.OrderBillID = t.OrderBillID"
        strSQL += vbCrLf & "Where "
        strSQL += vbCrLf & "	SvcOrderBill.OBLInnerType=182"

        ' An aggregate with no Group By returns one row even when no order matches, so the Nothing
        ' and row-count checks only matter if the call returns no table or an empty one.
        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                ' CInt raises an OverflowException if a sum lies outside the Integer range, and it
                ' rounds any fractional weight to a whole number.
                lCargoItemWT = CInt(G_objService.SB_MyVal(ObjData.Rows(0).Item("CargoItemWT")))
                lTotalWt = CInt(G_objService.SB_MyVal(ObjData.Rows(0).Item("TotalWt")))
                lTransItemWT = CInt(G_objService.SB_MyVal(ObjData.Rows(0).Item("TransItemWT")))
            End If
        End If
    End Sub
    '分箱
    Public Sub MakeVisualizeData2()
        ' Only one detail table is joined here, so each cargo item row is counted once; items
        ' whose SectionNo is neither '015' nor '016' add to neither total.
        strSQL = ""
        strSQL += vbCrLf & "Select "
        strSQL += vbCrLf & "	ISNULL(SUM(Case When SectionNo='015' Then CargoItemWT else 0 End),0) As 'CargoItemWT1'"
        strSQL += vbCrLf & "	,ISNULL(SUM(Case When  SectionNo='016' Then CargoItemWT else 0 End),0) As 'CargoItemWT2'	"
        strSQL += vbCrLf & "From "
        strSQL += vbCrLf & "	SvcOrderBill Inner Join TrkCargoItem On SvcOrderBill.OrderBillID = TrkCargoItem.OrderBillID "
        strSQL += vbCrLf & "Where "
        strSQL += vbCrLf & "	SvcOrderBill.OBLInnerType=182"

        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                lCargoItemWT1 = CInt(G_objService.SB_MyVal(ObjData.Rows(0).Item("CargoItemWT1")))
                lCargoItemWT2 = CInt(G_objService.SB_MyVal(ObjData.Rows(0).Item("CargoItemWT2")))
            End If
        End If
    End Sub
    '派工
    Public Sub MakeVisualizeData3()
        ' The query has no Where clause, so the split covers every row of TrkCarBill. The second
        ' Case is the exact complement of the first, so a row whose DepartmentNo is NULL or whose
        ' op type differs falls into CarTotalWT2.
        strSQL = ""
        strSQL += vbCrLf & "Select "
        strSQL += vbCrLf & "	ISNULL(SUM(Case When DepartmentNo='UXA' And CarBillOpType=1 Then CarTotalWT else 0 End),0) As 'CarTotalWT1' "
        strSQL += vbCrLf & "	,ISNULL(SUM(Case When DepartmentNo='UXA' And CarBillOpType=1 Then 0 else CarTotalWT End),0) As 'CarTotalWT2' "
        strSQL += vbCrLf & "From  "
        strSQL += vbCrLf & "	TrkCarBill "
        strSQL += vbCrLf & " "
        strSQL += vbCrLf & " "

        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                lCarTotalWT1 = CInt(G_objService.SB_MyVal(ObjData.Rows(0).Item("CarTotalWT1")))
                lCarTotalWT2 = CInt(G_objService.SB_MyVal(ObjData.Rows(0).Item("CarTotalWT2")))
            End If
        End If
    End Sub
    '实际派工(月/件数)
    Public Sub MakeVisualizeData4()
        ' Adding six months gives the same month number as going back six, because the two differ
        ' by 12. For example, in March this yields 9, the September that opens a
        ' September–February window.
        Dim intM1 As Integer = Month(DateAdd("m", 6, Now))

        strSQL = ""
        strSQL += vbCrLf & " Select"
        strSQL += vbCrLf & " 	a.MakingDate"
        strSQL += vbCrLf & " 	,sum(a.CarTotalWT1) As CarTotalWT1"
        strSQL += vbCrLf & " 	,SUM(a.CarTotalWT2) As CarTotalWT2"
        strSQL += vbCrLf & " from "
        strSQL += vbCrLf & " ("
        strSQL += vbCrLf & " 	Select "
        strSQL += vbCrLf & " 		MONTH(TrkCarBill.MakingDate) As 'MakingDate'"
        strSQL += vbCrLf & " 		,SUM(ISNULL((Case When DepartmentNo='UXA' And CarBillOpType=1 Then CarTotalWT else 0 End),0)) As 'CarTotalWT1'"
        strSQL += vbCrLf & " 		,SUM(ISNULL((Case When DepartmentNo='UXA' And CarBillOpType=1 Then 0 else CarTotalWT End),0)) As 'CarTotalWT2'"
        strSQL += vbCrLf & " 	From "
        strSQL += vbCrLf & " 		TrkCarBill "
        strSQL += vbCrLf & " 	where "
        ' DATEADD(MONTH, DATEDIFF(MONTH,0,GETDATE()),0) truncates today to the first of its month.
        ' The window therefore runs from six months before that date up to, but not including, it,
        ' which leaves out the current partial month.
        strSQL += vbCrLf & " 		TrkCarBill.MakingDate>=DATEADD(mm,-6,DATEADD(MONTH,DATEDIFF(MONTH,0,GETDATE()),0))"
        strSQL += vbCrLf & " 		And TrkCarBill.MakingDate< DATEADD(MONTH,DATEDIFF(MONTH,0,GETDATE()),0)"
        strSQL += vbCrLf & " 	Group by "
        ' The inner query groups by the full MakingDate and reduces it to a month number, and the
        ' outer query regroups by that number to merge rows from the same month. Six consecutive
        ' months never repeat a month number, so different years cannot collide.
        strSQL += vbCrLf & " 		TrkCarBill.MakingDate "
        strSQL += vbCrLf & " 	) a "
        strSQL += vbCrLf & " Group by "
        strSQL += vbCrLf & " 	a.MakingDate"
        strSQL += vbCrLf & " Order by "
        strSQL += vbCrLf & " 	a.MakingDate"

        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                ' Each pass looks up the row for month intM1 and stores its two sums in slot i; a
                ' month with no car bills leaves its slot unchanged.
                For i As Integer = 1 To 6
                    Select Case i
                        Case 1
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                lSelfEmployed1 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                lOutsourcing1 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                        Case 2
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                lSelfEmployed2 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                lOutsourcing2 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                        Case 3
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                lSelfEmployed3 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                lOutsourcing3 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                        Case 4
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                lSelfEmployed4 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                lOutsourcing4 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                        Case 5
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                lSelfEmployed5 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                lOutsourcing5 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                        Case 6
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                lSelfEmployed6 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                lOutsourcing6 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                    End Select

                    ' Advances the month with wraparound, since 12 Mod 12 + 1 = 1. Continuing the
                    ' March example, the lookups run through months 9, 10, 11, 12, 1 and 2.
                    intM1 = intM1 Mod 12 + 1
                Next
            End If
        End If
    End Sub
    '实际派工(日/件数)
    Public Sub MakeVisualizeData5()
        ' Starts at the day of the month seven days ago, which matches the first day of the query
        ' window.
        Dim intM1 As Integer = Day(DateAdd("d", -7, Now))

        strSQL = ""
        strSQL += vbCrLf & " Select"
        strSQL += vbCrLf & " 	a.MakingDate"
        strSQL += vbCrLf & " 	,sum(a.CarTotalWT1) As CarTotalWT1"
        strSQL += vbCrLf & " 	,SUM(a.CarTotalWT2) As CarTotalWT2"
        strSQL += vbCrLf & " from "
        strSQL += vbCrLf & " ("
        strSQL += vbCrLf & " 	Select "
        strSQL += vbCrLf & " 		day(TrkCarBill.MakingDate) As 'MakingDate'"
        strSQL += vbCrLf & " 		,SUM(ISNULL((Case When DepartmentNo='UXA' And CarBillOpType=1 Then CarTotalWT else 0 End),0)) As 'CarTotalWT1'"
        strSQL += vbCrLf & " 		,SUM(ISNULL((Case When DepartmentNo='UXA' And CarBillOpType=1 Then 0 else CarTotalWT End),0)) As 'CarTotalWT2'"
        strSQL += vbCrLf & " 	From "
        strSQL += vbCrLf & " 		TrkCarBill "
        strSQL += vbCrLf & " 	where "
        ' The window covers the seven whole days before today, from midnight seven days back up
        ' to, but not including, today's midnight. Day-of-month numbers within it are distinct
        ' because no month is shorter than seven days.
        strSQL += vbCrLf & " 		TrkCarBill.MakingDate>=DATEADD(Day,-7,DATEADD(Day,DATEDIFF(Day,0,GETDATE()),0))"
        strSQL += vbCrLf & " 		And TrkCarBill.MakingDate< DATEADD(Day,DATEDIFF(Day,0,GETDATE()),0)"
        strSQL += vbCrLf & " 	Group by "
        ' As in MakeVisualizeData4, the inner query reduces each MakingDate to a day number and
        ' the outer query merges rows that share it.
        strSQL += vbCrLf & " 		TrkCarBill.MakingDate "
        strSQL += vbCrLf & " 	) a "
        strSQL += vbCrLf & " Group by "
        strSQL += vbCrLf & " 	a.MakingDate"
        strSQL += vbCrLf & " Order by "
        strSQL += vbCrLf & " 	a.MakingDate"

        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                ' The slots and the strDay labels are set only when the query returns at least one
                ' row; in a week with no car bills, every one of them keeps its initial value.
                For i As Integer = 1 To 7
                    Select Case i
                        Case 1
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                ldSelfEmployed1 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                ldOutsourcing1 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                            ' Truncating Now to a date string and parsing it back drops the time
                            ' of day, so the label is the calendar date seven days ago.
                            strDay7 = Format(DateAdd(DateInterval.Day, -7, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 2
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                ldSelfEmployed2 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                ldOutsourcing2 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                            strDay6 = Format(DateAdd(DateInterval.Day, -6, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 3
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                ldSelfEmployed3 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                ldOutsourcing3 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                            strDay5 = Format(DateAdd(DateInterval.Day, -5, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 4
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                ldSelfEmployed4 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                ldOutsourcing4 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                            strDay4 = Format(DateAdd(DateInterval.Day, -4, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 5
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                ldSelfEmployed5 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                ldOutsourcing5 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                            strDay3 = Format(DateAdd(DateInterval.Day, -3, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 6
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                ldSelfEmployed6 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                ldOutsourcing6 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                            strDay2 = Format(DateAdd(DateInterval.Day, -2, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 7
                            Dim result() As DataRow = ObjData.Select("MakingDate=" & intM1)
                            If result.Length > 0 Then
                                ldSelfEmployed7 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT1")))
                                ldOutsourcing7 = CInt(G_objService.SB_MyVal(result(0)("CarTotalWT2")))
                            End If
                            strDay1 = Format(DateAdd(DateInterval.Day, -1, CDate(Format(Now, "yyyy-MM-dd"))), "")
                    End Select

                    ' The next lookup day is recomputed from Now rather than incremented, so month
                    ' ends roll over correctly. After pass i it becomes the day Now+(i−7), for
                    ' example on 3 March of a non-leap year the lookups run 24, 25, 26, 27, 28, 1,
                    ' 2. The value computed after pass 7 is today's day and is never looked up.
                    intM1 = Day(DateAdd("d", i - 7, Now))
                Next
            End If
        End If
    End Sub
End Class

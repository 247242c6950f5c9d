' Computes receivable and payable figures for a dashboard page. On each load, Page_Load runs five
' query routines in a fixed order. Each routine builds a SQL Server statement over SVCACCOUNT
' joined to MTOBJECT and SvcInvoice, then copies the result into public Decimal and String fields.
' The first three split outstanding balances into five age buckets: for CreditDebitType 1, for any
' type, and for type 0. The last two group invoice totals by month over the six previous whole
' months and by day over the seven previous whole days, then map each group onto numbered fields
' in date order.
Imports AWSysBase.G_DESCsrv
Imports System.Web.UI
Imports Newtonsoft.Json
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Web

''' <summary>
''' All figures live in instance fields, and ASP.NET creates a new page instance per request, so
''' every request recomputes them from the database.
''' </summary>
Public Class BoardBMS
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Outstanding amounts for CreditDebitType 1, filled by MakeVisualizeData1. Each bucket
    ''' includes its lower bound and excludes its upper bound in days since InvoiceDate. So an
    ''' invoice exactly 30 days old lands in lARAging30, and one dated after today (negative age)
    ''' lands in lARAging0.
    ''' </summary>
    Public lARAging0 As Decimal = 0 '应收未发票应收款,天数 （0,30）
    Public lARAging30 As Decimal = 0 '应收未发票应收款,天数 （30,60）
    Public lARAging60 As Decimal = 0 '应收未发票应收款,天数 （60,90）
    Public lARAging90 As Decimal = 0 '应收未发票应收款,天数 （90,120）
    Public lARAging120 As Decimal = 0 '应收未发票应收款,天数 （120,）
    ''' <summary>
    ''' Same five buckets, filled by MakeVisualizeData2 with no CreditDebitType filter. When that
    ''' column holds only 0 and 1, each value equals the matching lARAging value plus the matching
    ''' lAPAging value.
    ''' </summary>
    Public lAging0 As Decimal = 0 '账龄 （0,30）
    Public lAging30 As Decimal = 0 '账龄 （30,60）
    Public lAging60 As Decimal = 0 '账龄 （60,90）
    Public lAging90 As Decimal = 0 '账龄 （90,120）
    Public lAging120 As Decimal = 0 '账龄 （120,）
    ''' <summary>
    ''' Same five buckets restricted to CreditDebitType 0, filled by MakeVisualizeData3.
    ''' </summary>
    Public lAPAging0 As Decimal = 0 '应付未发票应收款,天数 （0,30）
    Public lAPAging30 As Decimal = 0 '应付未发票应收款,天数 （30,60）
    Public lAPAging60 As Decimal = 0 '应付未发票应收款,天数 （60,90）
    Public lAPAging90 As Decimal = 0 '应付未发票应收款,天数 （90,120）
    Public lAPAging120 As Decimal = 0 '应付未发票应收款,天数 （120,）
    ''' <summary>
    ''' Monthly totals from MakeVisualizeData4. Suffix 1 is the oldest of the six previous whole
    ''' months and suffix 6 is the month just before the current one. A month with no matching
    ''' invoices keeps its initial zero.
    ''' </summary>
    Public lARmoney1 As Decimal = 0
    Public lAPmoney1 As Decimal = 0
    Public lGrossMargin1 As Decimal = 0
    Public lARmoney2 As Decimal = 0
    Public lAPmoney2 As Decimal = 0
    Public lGrossMargin2 As Decimal = 0
    Public lARmoney3 As Decimal = 0
    Public lAPmoney3 As Decimal = 0
    Public lGrossMargin3 As Decimal = 0
    Public lARmoney4 As Decimal = 0
    Public lAPmoney4 As Decimal = 0
    Public lGrossMargin4 As Decimal = 0
    Public lARmoney5 As Decimal = 0
    Public lAPmoney5 As Decimal = 0
    Public lGrossMargin5 As Decimal = 0
    Public lARmoney6 As Decimal = 0
    Public lAPmoney6 As Decimal = 0
    Public lGrossMargin6 As Decimal = 0


    ''' <summary>
    ''' Daily totals from MakeVisualizeData5. Suffix 1 is seven days before today and suffix 7 is
    ''' yesterday; today itself is never included.
    ''' </summary>
    Public ldARmoney1 As Decimal = 0
    Public ldAPmoney1 As Decimal = 0
    Public ldGrossMargin1 As Decimal = 0
    Public ldARmoney2 As Decimal = 0
    Public ldAPmoney2 As Decimal = 0
    Public ldGrossMargin2 As Decimal = 0
    Public ldARmoney3 As Decimal = 0
    Public ldAPmoney3 As Decimal = 0
    Public ldGrossMargin3 As Decimal = 0
    Public ldARmoney4 As Decimal = 0
    Public ldAPmoney4 As Decimal = 0
    Public ldGrossMargin4 As Decimal = 0
    Public ldARmoney5 As Decimal = 0
    Public ldAPmoney5 As Decimal = 0
    Public ldGrossMargin5 As Decimal = 0
    Public ldARmoney6 As Decimal = 0
    Public ldAPmoney6 As Decimal = 0
    Public ldGrossMargin6 As Decimal = 0
    Public ldARmoney7 As Decimal = 0
    Public ldAPmoney7 As Decimal = 0
    Public ldGrossMargin7 As Decimal = 0

    ''' <summary>
    ''' Date labels for the daily totals, numbered the other way round: strDay1 is yesterday and
    ''' strDay7 is seven days ago, so strDayN labels the ld fields with suffix 8 minus N. They are
    ''' only set inside the daily loop, so they stay empty when the daily query returns no rows.
    ''' </summary>
    Public strDay1 As String = ""
    Public strDay2 As String = ""
    Public strDay3 As String = ""
    Public strDay4 As String = ""
    Public strDay5 As String = ""
    Public strDay6 As String = ""
    Public strDay7 As String = ""

    ''' <summary>
    ''' Used by MakeVisualizeData4 and MakeVisualizeData5. The first three routines declare local
    ''' variables with these same names, which shadow the fields.
    ''' </summary>
    Private strSQL As String = ""
    Private ObjData As DataTable = Nothing
    ''' <summary>
    ''' There is no IsPostBack check, so every request, postbacks included, issues all five queries.
    ''' Each routine writes its own set of fields, though MakeVisualizeData5 replaces the ObjData
    ''' table left by MakeVisualizeData4.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MakeVisualizeData1() '账款汇总信息
        MakeVisualizeData2() '账款汇总信息
        MakeVisualizeData3() '账款汇总信息
        MakeVisualizeData4()
        MakeVisualizeData5()
    End Sub
    ''' <summary>
    ''' Fills the lARAging buckets for CreditDebitType 1 from a single aggregate query that returns
    ''' one row of five columns.
    ''' </summary>
    Public Sub MakeVisualizeData1()
        Dim ObjData As New DataTable

        Dim strSQL As String = ""
        ' Each column sums the remainder TOTALFEEAMOUNT minus OVERFEEAMOUNT, rounded to two
        ' places, for rows whose day count since InvoiceDate falls in that column's bucket. For
        ' example, an invoice 45 days old with total 1000 and over 400 adds 600 to the second
        ' column only.
        strSQL = strSQL & "    SELECT   " & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<30 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=30 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<60 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=60 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<90 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=90 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<120 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=120 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & "   FROM "
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "SVCACCOUNT"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "inner JOIN MTOBJECT AS CUSTOMEROBJECT ON SvcAccount.FeeObjectNo=CUSTOMEROBJECT.OBJECTNO"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "inner join SvcInvoice on SvcInvoice.InvoiceID =SvcAccount.InvoID "
        strSQL = strSQL & vbCrLf
        ' Only rows with a nonzero remainder, FirstSHFlag 1 and an InvoiceDate after the 1900 base
        ' date are counted. The inner joins also drop accounts that have no matching MTOBJECT or
        ' SvcInvoice row.
        strSQL = strSQL & vbTab & "WHERE  SVCACCOUNT.TOTALFEEAMOUNT-SvcAccount.OverFeeAmount<>0  and SvcInvoice.CreditDebitType=1 " & " and SvcInvoice.FirstSHFlag=1 " & " " & "AND SvcInvoice.InvoiceDate>'1900-01-01' "
        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            ' Because the query aggregates without GROUP BY, it returns one row even when nothing
            ' matches, with NULL sums.
            If ObjData.Rows.Count > 0 Then
                ' Val reads the text of a DBNull cell as 0, so an empty result resets the bucket
                ' to zero. Val parses to Double, which is then narrowed into the Decimal field.
                lARAging0 = Val(ObjData.Rows(0).Item(0).ToString)
                lARAging30 = Val(ObjData.Rows(0).Item(1).ToString)
                lARAging60 = Val(ObjData.Rows(0).Item(2).ToString)
                lARAging90 = Val(ObjData.Rows(0).Item(3).ToString)
                lARAging120 = Val(ObjData.Rows(0).Item(4).ToString)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same query as MakeVisualizeData1 but with no CreditDebitType condition, so both types and
    ''' any other value are summed together into the lAging buckets.
    ''' </summary>
    Public Sub MakeVisualizeData2()
        Dim ObjData As New DataTable

        Dim strSQL As String = ""
        strSQL = strSQL & "    SELECT   " & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<30 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=30 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<60 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=60 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<90 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=90 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<120 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=120 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & "   FROM "
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "SVCACCOUNT"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "inner JOIN MTOBJECT AS CUSTOMEROBJECT ON SvcAccount.FeeObjectNo=CUSTOMEROBJECT.OBJECTNO"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "inner join SvcInvoice on SvcInvoice.InvoiceID =SvcAccount.InvoID "
        strSQL = strSQL & vbCrLf
        ' Unlike MakeVisualizeData1 and MakeVisualizeData3, this WHERE clause has no
        ' CreditDebitType test.
        strSQL = strSQL & vbTab & "WHERE  SVCACCOUNT.TOTALFEEAMOUNT-SvcAccount.OverFeeAmount<>0  " & " and SvcInvoice.FirstSHFlag=1 " & " " & "AND SvcInvoice.InvoiceDate>'1900-01-01' "
        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                lAging0 = Val(ObjData.Rows(0).Item(0).ToString)
                lAging30 = Val(ObjData.Rows(0).Item(1).ToString)
                lAging60 = Val(ObjData.Rows(0).Item(2).ToString)
                lAging90 = Val(ObjData.Rows(0).Item(3).ToString)
                lAging120 = Val(ObjData.Rows(0).Item(4).ToString)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same query as MakeVisualizeData1 restricted to CreditDebitType 0, filling the lAPAging
    ''' buckets.
    ''' </summary>
    Public Sub MakeVisualizeData3()
        Dim ObjData As New DataTable

        Dim strSQL As String = ""
        strSQL = strSQL & "    SELECT   " & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<30 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=30 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<60 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=60 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<90 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=90 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<120 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))," & vbCrLf
        strSQL = strSQL & vbTab & " Convert(decimal(18,2),(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=120 THEN ROUND((SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT),2) ELSE 0 END)))"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & "   FROM "
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "SVCACCOUNT"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "inner JOIN MTOBJECT AS CUSTOMEROBJECT ON SvcAccount.FeeObjectNo=CUSTOMEROBJECT.OBJECTNO"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & vbTab & "inner join SvcInvoice on SvcInvoice.InvoiceID =SvcAccount.InvoID "
        strSQL = strSQL & vbCrLf
        ' CreditDebitType 0 here is the only difference from the query in MakeVisualizeData1.
        strSQL = strSQL & vbTab & "WHERE  SVCACCOUNT.TOTALFEEAMOUNT-SvcAccount.OverFeeAmount<>0  and SvcInvoice.CreditDebitType=0" & " and SvcInvoice.FirstSHFlag=1 " & " " & "AND SvcInvoice.InvoiceDate>'1900-01-01' "
        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                lAPAging0 = Val(ObjData.Rows(0).Item(0).ToString)
                lAPAging30 = Val(ObjData.Rows(0).Item(1).ToString)
                lAPAging60 = Val(ObjData.Rows(0).Item(2).ToString)
                lAPAging90 = Val(ObjData.Rows(0).Item(3).ToString)
                lAPAging120 = Val(ObjData.Rows(0).Item(4).ToString)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Totals AR and AP amounts per calendar month over the six previous whole months and places
    ''' them into lARmoney1..6, lAPmoney1..6 and lGrossMargin1..6, oldest first.
    ''' </summary>
    Public Sub MakeVisualizeData4()
        ' Six months ahead has the same month number as six months back, because the months repeat
        ' every twelve, so this is the oldest month in the query window. For example, in March
        ' this gives 9, and the window starts on the first of September.
        Dim intMonth = Month(DateAdd("m", 6, Now))
        strSQL = ""
        strSQL = strSQL & vbCrLf & "  select  MONTH(SvcInvoice.InvoiceDate) As 'InvoiceDate',"
        strSQL = strSQL & vbCrLf & "  Convert(decimal(18,2),SUM(case when SvcInvoice.CreditDebitType=1 then SVCACCOUNT.TotalFeeAmount else 0 end)) ARmoney,"
        strSQL = strSQL & vbCrLf & "  Convert(decimal(18,2),SUM(case when SvcInvoice.CreditDebitType=0 then SVCACCOUNT.TotalFeeAmount else 0 end)) APmoney,"
        ' Unlike the aging queries, these sums use the full TotalFeeAmount, while the WHERE clause
        ' still drops rows whose remainder is zero. GrossMargin is the AR sum minus the AP sum;
        ' for example, 5000 minus 3200 gives 1800.
        strSQL = strSQL & vbCrLf & "  Convert(decimal(18,2),SUM(case when SvcInvoice.CreditDebitType=1 then SVCACCOUNT.TotalFeeAmount else 0 end)-SUM(case when SvcInvoice.CreditDebitType=0 then SVCACCOUNT.TotalFeeAmount else 0 end)) GrossMargin from  "
        strSQL = strSQL & vbCrLf & "  SVCACCOUNT"
        strSQL = strSQL & vbCrLf & "  inner JOIN MTOBJECT AS CUSTOMEROBJECT ON SvcAccount.FeeObjectNo=CUSTOMEROBJECT.OBJECTNO"
        strSQL = strSQL & vbCrLf & "  inner join SvcInvoice on SvcInvoice.InvoiceID =SvcAccount.InvoID "
        strSQL = strSQL & vbCrLf & "  WHERE  SVCACCOUNT.TOTALFEEAMOUNT-SvcAccount.OverFeeAmount<>0   and SvcInvoice.FirstSHFlag=1 " & " " & "AND SvcInvoice.InvoiceDate>'1900-01-01'"
        ' DATEADD(MONTH, DATEDIFF(MONTH,0,GETDATE()),0) truncates the current date to the first
        ' day of this month. The window runs from six months before that date up to, but not
        ' including, it.
        strSQL = strSQL & vbCrLf & "  and SvcInvoice.InvoiceDate>=DATEADD(mm,-6,DATEADD(MONTH,DATEDIFF(MONTH,0,GETDATE()),0))"
        strSQL = strSQL & vbCrLf & "  And SvcInvoice.InvoiceDate< DATEADD(MONTH,DATEDIFF(MONTH,0,GETDATE()),0)"
        ' The column aliased InvoiceDate holds a month number from 1 to 12, not a date. Within six
        ' consecutive months each number occurs once, so grouping by it gives at most one row per
        ' month.
        strSQL = strSQL & vbCrLf & "  group by " & vbTab & "MONTH(SvcInvoice.InvoiceDate) order by MONTH(SvcInvoice.InvoiceDate)"
        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                ' Slot index 1 to 6 walks forward from the oldest month. A month with no row
                ' leaves its fields at zero, and the loop is skipped entirely if no month has
                ' data.
                For index = 1 To 6
                    Select Case index
                        Case 1
                            ' DataTable.Select filters on the month-number column, for example
                            ' "InvoiceDate=9", and returns the matching rows.
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intMonth)
                            If ObjRows.Length > 0 Then
                                lARmoney1 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                lAPmoney1 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                lGrossMargin1 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                        Case 2
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intMonth)
                            If ObjRows.Length > 0 Then
                                lARmoney2 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                lAPmoney2 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                lGrossMargin2 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                        Case 3
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intMonth)
                            If ObjRows.Length > 0 Then
                                lARmoney3 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                lAPmoney3 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                lGrossMargin3 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                        Case 4
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intMonth)
                            If ObjRows.Length > 0 Then
                                lARmoney4 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                lAPmoney4 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                lGrossMargin4 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                        Case 5
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intMonth)
                            If ObjRows.Length > 0 Then
                                lARmoney5 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                lAPmoney5 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                lGrossMargin5 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                        Case 6
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intMonth)
                            If ObjRows.Length > 0 Then
                                lARmoney6 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                lAPmoney6 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                lGrossMargin6 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                    End Select
                    ' Advances to the next month number and wraps December to January: 12 Mod 12 +
                    ' 1 gives 1. Continuing the March example, the slots are 9, 10, 11, 12, 1 and
                    ' 2.
                    intMonth = intMonth Mod 12 + 1

                Next

            End If

        End If


    End Sub


    ''' <summary>
    ''' Totals AR and AP amounts per day over the seven days before today and places them into the
    ''' ld fields, oldest first, while also setting the strDay labels.
    ''' </summary>
    Public Sub MakeVisualizeData5()
        ' Day of the month seven days ago, the first slot of the window. If today is the 3rd of a
        ' 30-day month, this is 26, and the slots are 26, 27, 28, 29, 30, 1 and 2.
        Dim intDay = Day(DateAdd("d", -7, Now))
        strSQL = ""
        strSQL = strSQL & vbCrLf & " select  Day(SvcInvoice.InvoiceDate) As 'InvoiceDate',"
        strSQL = strSQL & vbCrLf & " Convert(decimal(18,2),SUM(case when SvcInvoice.CreditDebitType=1 then SVCACCOUNT.TotalFeeAmount else 0 end)) ARmoney,"
        strSQL = strSQL & vbCrLf & " Convert(decimal(18,2), SUM(case when SvcInvoice.CreditDebitType=0 then SVCACCOUNT.TotalFeeAmount else 0 end)) APmoney,"
        strSQL = strSQL & vbCrLf & " Convert(decimal(18,2),SUM(case when SvcInvoice.CreditDebitType=1 then SVCACCOUNT.TotalFeeAmount else 0 end)-SUM(case when SvcInvoice.CreditDebitType=0 then SVCACCOUNT.TotalFeeAmount else 0 end)) GrossMargin from  "
        strSQL = strSQL & vbCrLf & " SVCACCOUNT"
        strSQL = strSQL & vbCrLf & " inner JOIN MTOBJECT AS CUSTOMEROBJECT ON SvcAccount.FeeObjectNo=CUSTOMEROBJECT.OBJECTNO"
        strSQL = strSQL & vbCrLf & " inner join SvcInvoice on SvcInvoice.InvoiceID =SvcAccount.InvoID "
        strSQL = strSQL & vbCrLf & " WHERE  SVCACCOUNT.TOTALFEEAMOUNT-SvcAccount.OverFeeAmount<>0   and SvcInvoice.FirstSHFlag=1 " & " " & "AND SvcInvoice.InvoiceDate>'1900-01-01'"
        ' The window runs from midnight seven days ago up to, but not including, today's midnight,
        ' both computed on the database clock.
        strSQL = strSQL & vbCrLf & " and SvcInvoice.InvoiceDate>=DATEADD(Day,-7,DATEADD(Day,DATEDIFF(Day,0,GETDATE()),0))"
        strSQL = strSQL & vbCrLf & " And SvcInvoice.InvoiceDate< DATEADD(Day,DATEDIFF(Day,0,GETDATE()),0)"
        ' Rows are grouped by day of the month. That number is unique within seven consecutive
        ' days because every month has at least 28 days. The slot numbers come from the web
        ' server's Now, so matching relies on Now and GETDATE() falling on the same date.
        strSQL = strSQL & vbCrLf & " group by " & vbTab & "Day(SvcInvoice.InvoiceDate) order by Day(SvcInvoice.InvoiceDate)"

        ObjData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ObjData IsNot Nothing Then
            If ObjData.Rows.Count > 0 Then
                ' Slot index 1 to 7. Each slot looks up its day number and then sets the date
                ' label whose number counts back from today.
                For index = 1 To 7
                    Select Case index
                        Case 1
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intDay)
                            If ObjRows.Length > 0 Then
                                ldARmoney1 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                ldAPmoney1 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                ldGrossMargin1 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If

                            ' Strips the time by formatting Now as a date and parsing it back,
                            ' then steps back seven days. So strDay7 labels the same day as
                            ' ldARmoney1.
                            strDay7 = Format(DateAdd(DateInterval.Day, -7, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 2
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intDay)
                            If ObjRows.Length > 0 Then
                                ldARmoney2 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                ldAPmoney2 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                ldGrossMargin2 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                            strDay6 = Format(DateAdd(DateInterval.Day, -6, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 3
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intDay)
                            If ObjRows.Length > 0 Then
                                ldARmoney3 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                ldAPmoney3 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                ldGrossMargin3 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                            strDay5 = Format(DateAdd(DateInterval.Day, -5, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 4
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intDay)
                            If ObjRows.Length > 0 Then
                                ldARmoney4 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                ldAPmoney4 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                ldGrossMargin4 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                            strDay4 = Format(DateAdd(DateInterval.Day, -4, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 5
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intDay)
                            If ObjRows.Length > 0 Then
                                ldARmoney5 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                ldAPmoney5 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                ldGrossMargin5 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                            strDay3 = Format(DateAdd(DateInterval.Day, -3, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 6
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intDay)
                            If ObjRows.Length > 0 Then
                                ldARmoney6 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                ldAPmoney6 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                ldGrossMargin6 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                            strDay2 = Format(DateAdd(DateInterval.Day, -2, CDate(Format(Now, "yyyy-MM-dd"))), "")
                        Case 7
                            Dim ObjRows = ObjData.Select("InvoiceDate=" & intDay)
                            If ObjRows.Length > 0 Then
                                ldARmoney7 = G_objService.SB_MyVal(ObjRows(0).Item("ARmoney"))
                                ldAPmoney7 = G_objService.SB_MyVal(ObjRows(0).Item("APmoney"))
                                ldGrossMargin7 = G_objService.SB_MyVal(ObjRows(0).Item("GrossMargin"))
                            End If
                            strDay1 = Format(DateAdd(DateInterval.Day, -1, CDate(Format(Now, "yyyy-MM-dd"))), "")
                    End Select
                    ' Sets the day number for the next slot. After index 1 this is Day(Now - 6),
                    ' and so on up to Day(Now - 1) for slot 7. The value computed after the last
                    ' pass is not used.
                    intDay = Day(DateAdd("d", index - 7, Now))
                Next

            End If

        End If


    End Sub

End Class

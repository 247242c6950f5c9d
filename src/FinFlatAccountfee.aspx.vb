' Sets up two list grids to show only vouchers dated in the month after the one stored in system
' setting 10801, then collects both grids' own list filters and recomputes their new/update button
' settings.
Imports AWFMSMain

Partial Public Class FinFlatAccountfee
    Inherits AWWebSvrCtl.SysPageBase
    Public lFromType As Integer, lOBLID As Integer, lHBLID As Integer, lTruckBillID As Integer, lInMainID As Integer, lOutMainID As Integer
    Public strAttSQL As String = ""
    Public lAccountID As Integer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        strAttSQL = G_objService.SB_CheckAttSQL(G_objService.SB_Base64Decode(G_objService.SB_MyTrim(Request.QueryString("AttSQL"))))


        Dim strSql As String = "select SetValue from SystemSet where SetIndex=10801"
        Dim rowsDTNow As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)
        ' The first four characters of the setting become the year and the last two the month, so
        ' "202312" gives 2023-12-01, plus one month 2024-01-01.
        Dim dateClosed As DateTime = DateAdd(DateInterval.Month, 1, CDate(Left(rowsDTNow.Rows(0)("SetValue").ToString, 4) & "-" & Right(rowsDTNow.Rows(0)("SetValue").ToString, 2) & "-01"))
        Dim strYM As String = dateClosed.ToString("yyyyMM")

        ' With strYM "202401", only vouchers dated in year 2024, month 01 pass.
        strAttSQL = " and year(finvoucher.voucherdate)='" & Left(strYM, 4) & "' and month(finvoucher.voucherdate)='" & Right(strYM, 2) & "' "

        Ctllistview1.AttSQL = strAttSQL


        CtlLVYF.IsMultiGrid = True
        CtlLVYF.AttSQL = strAttSQL
        ' strAttSQL ends up as the month filter followed by each grid's ListPrvAttSQL.
        strAttSQL = strAttSQL & Ctllistview1.ListPrvAttSQL & CtlLVYF.ListPrvAttSQL

        Ctllistview1.DoNewUpdate = modPrevilige.PrvButtonExcept(Ctllistview1.DoNewUpdate, 512)
        CtlLVYF.DoNewUpdate = modPrevilige.PrvButtonExcept(CtlLVYF.DoNewUpdate, 512)
    End Sub

    Private Function ChangeText(ByVal txtText As String) As Boolean
        Dim result As Boolean
        Return result
    End Function
End Class

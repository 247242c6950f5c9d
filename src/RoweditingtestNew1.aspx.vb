Imports AWSysBase
Imports Fennoza.AWFinMain
Imports System
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.RegularExpressions
Imports System.Web.UI.Control
Imports ADODB
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports EntityClass
Imports System.Text
Imports [Lib].Helper
Imports AWSysPrevlige
Imports System.Math
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports System.Web.UI
Imports AWSysPrint
Imports Tatium.SysInterface
Imports System.Data
Partial Public Class RoweditingtestNew1
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Passed to RoweditingtestNew.SaveRows together with the row-mapping lambda, whose parameter
    ''' is also a FinVoucherFee.
    ''' </summary>
    Public finvoucherfee As New FinVoucherFee
    Public ltype As Integer = 1
    ''' <summary>
    ''' Hold the pick-list tables from Page_Load as JSON with every double quote swapped for a
    ''' single quote; each stays Nothing when its query returns no rows.
    ''' </summary>
    Public sasss, sasss1, sasss2, sasss3, sasss4 As String
    Public sasss5, sasss6, sasss7, sasss8 As String
    ''' <summary>
    ''' JSON of the voucher's existing lines in DataTableToJson's total/rows shape; it stays Nothing
    ''' when the voucher has no lines.
    ''' </summary>
    Public loadinjson As String
    Public test As String
    ''' <summary>
    ''' Page_Load overwrites the -1 default on every request with Val of the VoucherID parameter. A
    ''' missing or non-numeric value therefore becomes 0, and "12abc" becomes 12.
    ''' </summary>
    Public VOucherID As Integer = -1
    Public voucherfeedt As DataTable


    ''' <summary>
    ''' Runs on every request, postbacks included. ASP.NET raises Load before the button's
    ''' ServerClick, so VOucherID and test are already filled when DoSave reads them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Kept in the field; inside GetNo, the parameter of the same name shadows it.
        ltype = G_objService.SB_MyVal(Request("Type"))
        test = G_objService.SB_MyTrim(Request("entities"))

        Dim sqlstr0 As String = ""
        Dim sqlstr As String = ""
        Dim sqlstr1 As String = ""
        Dim sqlstr2 As String = ""
        Dim sqlstr3 As String = ""
        Dim sqlstr4 As String = ""
        Dim sqlstr5 As String = ""
        Dim sqlstr6 As String = ""
        Dim sqlstr7 As String = ""

        sqlstr0 = "select Language0,constValue from SysConst  where ListIdx=3000053 and ValidFlag=1 and constValue >-1"
        ' Each currency row carries the rate of its most recent TsExchRate entry by ExchDate for
        ' that currency, or 1.0000 when there is none.
        sqlstr = "select Language0 code ,constValue, isNull((select   top 1 Exchrate from TsExchRate where currto =SysConst.ConstValue order by ExchDate desc),1.0000) rate from SysConst  where ListIdx=61 and ValidFlag=1 and constValue >-1"

        sqlstr1 = "select DepartmentNo,DepartmentNameC from MTDepartment where ValidFlag=1"
        sqlstr2 = "select SectionNo,SectionNameC from MTSection where ValidFlag=1"
        sqlstr3 = "select EmployeeNo,EmployeeNameC from MTEmployee where ValidFlag=1"
        sqlstr4 = "select ProfitCenterNo,ProfitCenterNameC from MTProfitCenter where ValidFlag=1"
        ' Only 20 objects are listed, and names containing an apostrophe are left out, so no
        ' object name brings an apostrophe into the quote-swapped JSON below.
        sqlstr5 = "select  top 20 ObjectNo,ObjectNameC from MTObject where ValidFlag=1 and ObjectNameC  not like '%''%'"
        sqlstr6 = "select Language0,constValue from SysConst  where ListIdx=7100213 and constValue >-1"
        ' Only fin items for which dbo.Fun_FMSFinItem returns 1 are offered, each with its flag
        ' columns.
        sqlstr7 = "select  FinItemNo ,FinItemNameC,FinItemDiffCurFlag,FinItemDepartmentFlag,FinItemSessionFlag,FinItemUserFlag,FinItemCostCenterFlag,FinItemObjectFlag,FinItemProjectFlag from mtfinitem where ValidFlag=1 and  dbo.Fun_FMSFinItem(FinItemNo)=1"
        Dim Item As DataTable
        Item = G_objService.DB_ExecSelectSQLTable(sqlstr7, False)

        Dim Dysconst As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr0, False)
        Dim currency As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr, False)
        Dim department As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr1, False)
        Dim secction As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr2, False)
        Dim employee As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr3, False)
        Dim profitcenter As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr4, False)
        Dim office As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr5, False)
        Dim project As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr6, False)


        ' Json.NET writes the table as an array of column-name/value objects. The Replace turns
        ' every double quote into a single quote, including any quote inside a value.
        If Item.Rows.Count > 0 Then
            sasss = JsonConvert.SerializeObject(Item).Replace("""", "'")
        End If

        If Dysconst.Rows.Count > 0 Then
            sasss1 = JsonConvert.SerializeObject(Dysconst).Replace("""", "'")
        End If

        If currency.Rows.Count > 0 Then
            sasss2 = JsonConvert.SerializeObject(currency).Replace("""", "'")
        End If

        If department.Rows.Count > 0 Then
            sasss3 = JsonConvert.SerializeObject(department).Replace("""", "'")
        End If

        If secction.Rows.Count > 0 Then
            sasss4 = JsonConvert.SerializeObject(secction).Replace("""", "'")
        End If

        If employee.Rows.Count > 0 Then
            sasss5 = JsonConvert.SerializeObject(employee).Replace("""", "'")
        End If

        If profitcenter.Rows.Count > 0 Then
            sasss6 = JsonConvert.SerializeObject(profitcenter).Replace("""", "'")
        End If


        If office.Rows.Count > 0 Then
            sasss7 = JsonConvert.SerializeObject(office).Replace("""", "'")
        End If
        If project.Rows.Count > 0 Then
            sasss8 = JsonConvert.SerializeObject(project).Replace("""", "'")
        End If

        Dim sqlfee As String = ""

        VOucherID = Val(Request("VoucherID"))

        ' The column aliases are the keys the edited rows use and DoSave reads back. The amount
        ' goes to jiefangyuanbijine when CreditDebitType is 0 and to daifangyuanbijine when it is
        ' 1; the other column is left ''.
        sqlfee += "  select  voucherfeeid id,FeeNote zhaiyao,rtrim(FinFeeTypeNo) kemubianhao,FinItemNo kemubianhao,FeeTypeName kemumingcheng, SysConst.Language0 bizhong, (case when CreditDebitType =0 then convert(varchar(20),feeamount) else ''end) jiefangyuanbijine,"

        ' The alias credit holds voudebitfee and debit holds VouCreditFee, and DoSave maps them
        ' back the same crossed way; zero fees show as ''.
        sqlfee += " (case when CreditDebitType =1 then convert(varchar(20),feeamount) else ''end) daifangyuanbijine,convert(decimal(18,4),VouExchRate) huilv,(case when voudebitfee<>0 then convert(varchar(20),voudebitfee) else '' end) credit,(case when VouCreditFee<>0 then convert(varchar(20),VouCreditFee) else '' end) debit,isnUll(ObjectNameC,'') wanglaifuzhu,isNull(DepartmentNameC,'') fengongsifuzhu,isNull(SectionNameC,'') bumenfuzhu,"

        sqlfee += " isNull(ProfitCenterNameC,'') lirunzhongxinfuzhu,isNull(EmployeeNameC,'') renyuanfuzhu, SysConst1.Language0  xiangmufuzhu, "
        sqlfee += "         FinItemDiffCurFlag, FinItemDepartmentFlag, FinItemSessionFlag, FinItemUserFlag, FinItemCostCenterFlag, FinItemObjectFlag, FinItemProjectFlag"
        ' Inner joins drop any line whose currency, fin item or project type has no match in
        ' SysConst list 61, MTFinItem or SysConst list 7100213. The left joins keep lines without
        ' helper accounts, and those names come out as ''.
        sqlfee += " from FinVoucherFee inner join SysConst on SysConst.ListIdx =61 and SysConst.ConstValue =FinVoucherFee.CurrencyType "
        sqlfee += " inner join MTFinItem on MTFinItem.FinItemNo=FinFeeTypeNo "
        sqlfee += " left join  mtobject on MTObject.ObjectNo=VouObjectNo "
        sqlfee += " left join  MTDepartment on MTDepartment.DepartmentNo=VouDepartmentNo "
        sqlfee += " left join MTSection on MTSection.SectionNo =VouSessionNo  "
        sqlfee += " left join MTProfitCenter on MTProfitCenter.ProfitCenterNo = VouCostCenterNo "
        sqlfee += " left join MTEmployee on MTEmployee.EmployeeNo =VouUserNo"

        sqlfee += "  inner join SysConst SysConst1 on SysConst1.ListIdx =7100213 and SysConst1.ConstValue =FinVoucherFee.FinItemProjectType  "
        sqlfee += "where voucherID='" & VOucherID & "'"

        voucherfeedt = G_objService.DB_ExecSelectSQLTable(sqlfee, False)
        If voucherfeedt.Rows.Count > 0 Then
            ' Called only when rows exist, so loadinjson stays Nothing for an empty voucher.
            loadinjson = DataTableToJson(voucherfeedt)
        End If


    End Sub

    ''' <summary>
    ''' Builds {"total":N,"rows":[...]} by hand. Each row becomes an object mapping column name to
    ''' value text, and every value is quoted as a string through ToString, so DBNull gives "" and
    ''' numbers are written as text. An empty table yields an empty string.
    ''' </summary>
    Public Function DataTableToJson(table As DataTable) As String
        Dim JsonString As New StringBuilder()
        If table.Rows.Count > 0 Then
            JsonString.Append("{""total"":" & voucherfeedt.Rows.Count & ",""rows"":")
            JsonString.Append("[")
            For i As Integer = 0 To table.Rows.Count - 1
                JsonString.Append("{")
                ' A comma follows every column but the last; for a row with columns a, b, c this
                ' gives {"a" :"1"  ,"b" :"2"  ,"c" :"3" }.
                For j As Integer = 0 To table.Columns.Count - 1
                    If j < table.Columns.Count - 1 Then
                        JsonString.Append("""" & table.Columns(j).ColumnName.ToString() & """ :""" & table.Rows(i)(j).ToString() & """  ,")
                    ElseIf j = table.Columns.Count - 1 Then
                        JsonString.Append("""" & table.Columns(j).ColumnName.ToString() & """ :""" & table.Rows(i)(j).ToString() & """ ")
                    End If
                Next
                ' Rows are separated by commas and the last one closes with a bare brace, so two
                ' rows give [{...},{...}].
                If i = table.Rows.Count - 1 Then
                    JsonString.Append("}")
                Else
                    JsonString.Append("},")
                End If
            Next
            JsonString.Append("]")
            JsonString.Append("}")
        End If
        Return JsonString.ToString()

    End Function

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()

    End Sub

    ''' <summary>
    ''' Saves the edited rows (entities: a JSON array of lines as loadinjson's rows give them) to voucher VoucherID
    ''' (see RoweditingtestNew.SaveRows): an amount in the debit column (jiefangyuanbijine) makes a debit line, one in
    ''' the credit column a credit line; the currency, helper accounts and project come by name (GetNo).
    ''' </summary>
    Private Function DoSave() As Boolean
        ' Passes the voucher id, the entities JSON from the request, and "id" as the key column.
        ' The lambda receives a FinVoucherFee and fGet, a lookup of the row's value by column
        ' name.
        Return RoweditingtestNew.SaveRows(Me, VOucherID, test, "id", finvoucherfee,
            Sub(o As FinVoucherFee, fGet As Func(Of String, String))
                o.FeeNote = fGet("zhaiyao")
                o.FinFeeTypeNo = fGet("kemubianhao")
                o.FeeTypeName = fGet("kemumingcheng")
                ' GetNo type 7 returns the SysConst list 61 ConstValue whose name or value
                ' contains the given text; no match gives "", which Val turns into 0.
                o.CurrencyType = CInt(Val(GetNo(fGet("bizhong"), 7)))
                ' A non-empty jiefangyuanbijine makes a debit line (0), and anything else a credit
                ' line (1). For example, jiefangyuanbijine "100" with daifangyuanbijine "" gives
                ' type 0 and FeeAmount 100; both empty gives type 1 and FeeAmount Val("") = 0.
                o.CreditDebitType = If(fGet("jiefangyuanbijine") <> "", 0, 1)
                o.FeeAmount = CDec(Val(If(o.CreditDebitType = 0, fGet("jiefangyuanbijine"), fGet("daifangyuanbijine"))))
                o.VouExchRate = CDec(Val(fGet("huilv")))
                ' Reverses the crossed aliases from Page_Load's query: credit feeds VouDebitFee
                ' and debit feeds VouCreditFee.
                o.VouDebitFee = CDec(Val(fGet("credit")))
                o.VouCreditFee = CDec(Val(fGet("debit")))
                ' Helper accounts come back as codes through GetNo's partial match; an empty or
                ' unmatched name stores "".
                o.VouObjectNo = GetNo(fGet("wanglaifuzhu"), 1)
                o.VouDepartmentNo = GetNo(fGet("fengongsifuzhu"), 2)
                o.VouSessionNo = GetNo(fGet("bumenfuzhu"), 3)
                o.VouCostCenterNo = GetNo(fGet("lirunzhongxinfuzhu"), 4)
                o.VouUserNo = GetNo(fGet("renyuanfuzhu"), 5)
                ' Looks up the project by exact name, passed as a command parameter rather than
                ' spliced into the text; no match stores 0.
                Dim dtProject As DataTable = G_objService.DB_CmdTable("select ConstValue from SysConst where ListIdx = 7100213 and Language0 = ?", fGet("xiangmufuzhu"))
                o.FinItemProjectType = If(dtProject.Rows.Count > 0, CInt(dtProject.Rows(0)(0)), 0)
            End Sub)
    End Function

    ''' <summary>
    ''' Turns a name or code into a code. It doubles apostrophes, then runs a LIKE '%key%' search on
    ''' both the code and name columns of the table chosen by ltype: 1 object, 2 department, 3
    ''' section, 4 profit center, 5 employee, 7 currency from SysConst list 61. It returns the
    ''' trimmed first column of the first row, and with no ORDER BY, a key matching several rows
    ''' returns whichever row comes first. An empty key skips the query and returns "".
    ''' </summary>
    Public Function GetNo(ByVal strkey As String, ByVal ltype As Integer) As String
        Dim dt As DataTable
        Dim sqlstr As String = ""
        If strkey <> "" Then
            strkey = strkey.Replace("'", "''")
            Select Case ltype
                Case 1
                    sqlstr = "select  ObjectNo from mtobject  where  (ObjectNo like '%" + strkey + "%' or ObjectNameC  like '%" + strkey + "%')"
                Case 2
                    sqlstr = "select  DepartmentNo from mtdepartment  where  (DepartmentNo like '%" + strkey + "%' or DepartmentNameC  like '%" + strkey + "%')"
                Case 3
                    sqlstr = "select SectionNo from MTSection where (SectionNo like '%" + strkey + "%' or SectionNameC  like '%" + strkey + "%')"
                Case 4
                    sqlstr = "select ProfitCenterNo from MTProfitCenter where (ProfitCenterNo like '%" + strkey + "%' or ProfitCenterNameC  like '%" + strkey + "%')"
                Case 5
                    sqlstr = "select EmployeeNo from MTEmployee where (EmployeeNo like '%" + strkey + "%' or EmployeeNameC  like '%" + strkey + "%')"
                Case 7
                    sqlstr = " select ConstValue from SysConst where ListIdx=61 and (Language0 like '%" + strkey + "%' or ConstValue  like '%" + strkey + "%')"
            End Select
            dt = G_objService.DB_ExecSelectSQLTable(sqlstr, False)
        End If
        ' dt is Nothing only when the key was empty, because then no query ran.
        If Not (dt Is Nothing) Then
            If dt.Rows.Count > 0 Then
                Return G_objService.SB_MyTrim(dt.Rows(0).Item(0).ToString)
            Else
                Return ""
            End If

        Else
            Return ""
        End If
    End Function

End Class

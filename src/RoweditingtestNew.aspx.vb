' Serves a grid for editing the lines of one voucher. Page_Load runs a set of lookup queries:
' finance subjects, currency codes with their latest exchange rate, departments, sections,
' employees, profit centers, a short object list and a constant list. It stores each result as
' JSON in a public string, and the voucher's existing lines in loadinjson. The posted "entities"
' JSON is kept in test. DoSave hands it to the shared SaveRows together with a filler that maps
' row fields onto a FinVoucherFee, resolving typed codes or names through GetNo. SaveRows checks
' the voucher, writes each line, recomputes the voucher totals and answers with an alert script.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports Fennoza.AWFinMain
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing.imaging
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Web.Profile
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel

Partial Public Class RoweditingtestNew
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' The one line object that SaveRows loads or clears and saves for every row.
    ''' </summary>
    Public finvoucherfee As New FinVoucherFee
    Public ltype As Integer = 1
    ''' <summary>
    ''' Each of these strings stays Nothing when its query returns no rows.
    ''' </summary>
    Public sasss As String
    Public sasss1 As String
    Public sasss2 As String
    Public sasss3 As String
    Public sasss4 As String
    Public sasss5 As String
    Public sasss6 As String
    Public sasss7 As String
    Public sasss8 As String

    ''' <summary>
    ''' Stays Nothing when the voucher has no lines.
    ''' </summary>
    Public loadinjson As String

    ''' <summary>
    ''' Read on every request, so on the save postback it holds the posted rows.
    ''' </summary>
    Public test As String

    ''' <summary>
    ''' Val turns a missing or non-numeric VoucherID into 0.
    ''' </summary>
    Public VOucherID As Integer = -1
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ltype = CInt(G_objService.SB_MyVal(Request("Type")))
        test = G_objService.SB_MyTrim(Request("entities"))

        Dim dt_currency As DataTable
        Dim dt_chargetype As DataTable
        Dim dt_FinItemDiffCurFlag As DataTable
        Dim dt_FinItemDepartmentFlag As DataTable
        Dim dt_FinItemSessionFlag As DataTable
        Dim dt_FinItemUserFlag As DataTable
        Dim dt_FinItemCostCenterFlag As DataTable
        Dim dt_FinItemObjectFlag As DataTable
        Dim dt_V_FinItemNo As DataTable

        Dim strsql As String = ""

        strsql = "select Language0,constValue from SysConst  where ListIdx=3000053 and ValidFlag=1 and constValue >-1"
        ' The rate is the one with the latest ExchDate whose currto equals the constant's value.
        ' It is 1.0000 when there is none.
        Dim strsql1 As String = "select Language0 code ,constValue, isNull((select   top 1 Exchrate from TsExchRate where currto =SysConst.ConstValue order by ExchDate desc),1.0000) rate from SysConst  where ListIdx=61 and ValidFlag=1 and constValue >-1"
        Dim strsql2 As String = "select DepartmentNo,DepartmentNameC from MTDepartment where ValidFlag=1"

        Dim strsql3 As String = "select SectionNo,SectionNameC from MTSection where ValidFlag=1"
        Dim strsql4 As String = "select EmployeeNo,EmployeeNameC from MTEmployee where ValidFlag=1"
        Dim strsql5 As String = "select ProfitCenterNo,ProfitCenterNameC from MTProfitCenter where ValidFlag=1"
        ' Names containing an apostrophe are left out because the serialized lists below use
        ' single quotes as delimiters.
        Dim strsql8 As String = "select  top 20 ObjectNo,ObjectNameC from MTObject where ValidFlag=1 and ObjectNameC  not like '%''%'"
        Dim strsql9 As String = "select Language0,constValue from SysConst  where ListIdx=7100213 and constValue >-1"
        Dim strsql13 As String = "select  FinItemNo ,FinItemNameC,FinItemDiffCurFlag,FinItemDepartmentFlag,FinItemSessionFlag,FinItemUserFlag,FinItemCostCenterFlag,FinItemObjectFlag,FinItemProjectFlag from mtfinitem where ValidFlag=1 and  dbo.Fun_FMSFinItem(FinItemNo)=1"
        ' Tables are paired with queries by position, not by name. dt_FinItemDiffCurFlag holds
        ' departments, dt_FinItemDepartmentFlag sections, dt_FinItemSessionFlag employees,
        ' dt_FinItemUserFlag profit centers, dt_FinItemCostCenterFlag objects and
        ' dt_FinItemObjectFlag the constant list.
        dt_V_FinItemNo = G_objService.DB_ExecSelectSQLTable(strsql13, False)

        dt_currency = G_objService.DB_ExecSelectSQLTable(strsql, False)
        dt_chargetype = G_objService.DB_ExecSelectSQLTable(strsql1, False)
        dt_FinItemDiffCurFlag = G_objService.DB_ExecSelectSQLTable(strsql2, False)
        dt_FinItemDepartmentFlag = G_objService.DB_ExecSelectSQLTable(strsql3, False)
        dt_FinItemSessionFlag = G_objService.DB_ExecSelectSQLTable(strsql4, False)
        dt_FinItemUserFlag = G_objService.DB_ExecSelectSQLTable(strsql5, False)
        dt_FinItemCostCenterFlag = G_objService.DB_ExecSelectSQLTable(strsql8, False)
        dt_FinItemObjectFlag = G_objService.DB_ExecSelectSQLTable(strsql9, False)


        If dt_V_FinItemNo.Rows.Count > 0 Then
            ' Every double quote becomes a single quote, so [{"FinItemNo":"1001"}] turns into
            ' [{'FinItemNo':'1001'}]. A double quote inside a value changes as well.
            sasss = JsonConvert.SerializeObject(dt_V_FinItemNo).Replace("""", "'")
        End If

        If dt_currency.Rows.Count > 0 Then
            sasss1 = JsonConvert.SerializeObject(dt_currency).Replace("""", "'")
        End If

        If dt_chargetype.Rows.Count > 0 Then
            sasss2 = JsonConvert.SerializeObject(dt_chargetype).Replace("""", "'")
        End If

        If dt_FinItemDiffCurFlag.Rows.Count > 0 Then
            sasss3 = JsonConvert.SerializeObject(dt_FinItemDiffCurFlag).Replace("""", "'")
        End If

        If dt_FinItemDepartmentFlag.Rows.Count > 0 Then
            sasss4 = JsonConvert.SerializeObject(dt_FinItemDepartmentFlag).Replace("""", "'")
        End If
        If dt_FinItemSessionFlag.Rows.Count > 0 Then
            sasss5 = JsonConvert.SerializeObject(dt_FinItemSessionFlag).Replace("""", "'")
        End If
        If dt_FinItemUserFlag.Rows.Count > 0 Then
            sasss6 = JsonConvert.SerializeObject(dt_FinItemUserFlag).Replace("""", "'")
        End If
        If dt_FinItemCostCenterFlag.Rows.Count > 0 Then
            sasss7 = JsonConvert.SerializeObject(dt_FinItemCostCenterFlag).Replace("""", "'")
        End If
        If dt_FinItemObjectFlag.Rows.Count > 0 Then
            sasss8 = JsonConvert.SerializeObject(dt_FinItemObjectFlag).Replace("""", "'")

        End If
        VOucherID = CInt(Val(Request("VoucherID")))
        Dim strsql15 As String = "select  voucherfeeid,FeeNote,FinFeeTypeNo,FeeTypeName,CurrencyType, CreditDebitType,feeamount,VouExchRate,voudebitfee,VouCreditFee,"
        strsql15 = strsql15 & "VouObjectNo,VouSessionNo,VouCostCenterNo,VouUserNo,FinItemProjectType from FinVoucherFee where voucherID='" & VOucherID & "'"
        Dim dtitem As DataTable = G_objService.DB_ExecSelectSQLTable(strsql15, False)
        If dtitem.Rows.Count > 0 Then
            ' Uses the hand-built JSON below, which keeps double quotes, unlike the lookup
            ' strings.
            loadinjson = DataTableToJson(dtitem)
        End If


    End Sub
    ''' <summary>
    ''' Every cell is written as its ToString text, so numbers come out as strings. An empty table
    ''' gives "" rather than "[]". For example, one row with Id 5 and Note ab gives [{"Id" :"5"
    ''' ,"Note" :"ab" }].
    ''' </summary>
    Public Function DataTableToJson(ByVal table As DataTable) As String
        Dim jsonBuilder As StringBuilder = New StringBuilder()

        If table.Rows.Count > 0 Then
            jsonBuilder.Append("[")
            For i = 0 To table.Rows.Count - 1
                jsonBuilder.Append("{")
                For j = 0 To table.Columns.Count - 1
                    ' Every column but the last is followed by a comma.
                    If j < table.Columns.Count - 1 Then
                        jsonBuilder.Append("""" + table.Columns(j).ColumnName.ToString() + """ :""" + table.Rows(i)(j).ToString() + """  ,")
                    ElseIf j = table.Columns.Count - 1 Then
                        jsonBuilder.Append("""" + table.Columns(j).ColumnName.ToString() + """ :""" + table.Rows(i)(j).ToString() + """ ")
                    End If
                Next
                ' A comma separates objects, and the last one has none.
                If i = table.Rows.Count - 1 Then
                    jsonBuilder.Append("}")
                Else
                    jsonBuilder.Append("},")
                End If
            Next
            jsonBuilder.Append("]")
        End If
        Return jsonBuilder.ToString()
    End Function


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' The result is ignored because SaveRows writes its own alert.
        DoSave()

    End Sub

    ''' <summary>
    ''' Saves the edited rows (entities: a JSON array of lines as loadinjson gives them) to voucher VoucherID (see
    ''' SaveRows); the parties, sections, cost centers, persons and currencies may be given by code or name (GetNo).
    ''' </summary>
    Private Function DoSave() As Boolean
        ' Rows are keyed by voucherfeeid. Fields are read case-insensitively, and a missing field
        ' reads as "".
        Return SaveRows(Me, VOucherID, test, "voucherfeeid", finvoucherfee,
            Sub(o As FinVoucherFee, fGet As Func(Of String, String))
                o.FeeNote = fGet("FeeNote")
                o.FinFeeTypeNo = fGet("FinFeeTypeNo")
                o.FeeTypeName = fGet("FeeTypeName")
                ' A typed currency is looked up as a constant value. When nothing matches, GetNo
                ' gives "" and Val turns it into 0.
                o.CurrencyType = CInt(Val(GetNo(fGet("CurrencyType"), 7)))
                o.CreditDebitType = CInt(Val(fGet("CreditDebitType")))
                o.FeeAmount = CDec(Val(fGet("feeamount")))
                o.VouExchRate = CDec(Val(fGet("VouExchRate")))
                o.VouDebitFee = CDec(Val(fGet("voudebitfee")))
                o.VouCreditFee = CDec(Val(fGet("VouCreditFee")))
                o.VouObjectNo = GetNo(fGet("VouObjectNo"), 1)
                o.VouSessionNo = GetNo(fGet("VouSessionNo"), 3)
                o.VouCostCenterNo = GetNo(fGet("VouCostCenterNo"), 4)
                o.VouUserNo = GetNo(fGet("VouUserNo"), 5)
                o.FinItemProjectType = CInt(Val(fGet("FinItemProjectType")))
            End Sub)
    End Function

    ''' <summary>
    ''' Saves the rows of a voucher grid (strRows: a JSON array) to voucher lVoucherID: a row whose strKeyField holds
    ''' a line of the voucher changes that line, one without adds a line; fFill sets a line from its row (fGet reads
    ''' a field by name) and its local amount is the amount at its rate. Each subject must get the helper accounts
    ''' it asks for (FinVoucherFee.ChangeLoad); a voucher written off or confirmed takes nothing. The voucher's debit
    ''' and credit totals follow; the page says what came of it.
    ''' </summary>
    Friend Shared Function SaveRows(ByVal oPage As AWWebSvrCtl.SysPageBase, ByVal lVoucherID As Integer, ByVal strRows As String, ByVal strKeyField As String,
                                    ByVal oLine As FinVoucherFee, ByVal fFill As Action(Of FinVoucherFee, Func(Of String, String))) As Boolean
        ' SaveRows is shared and works only through the page passed in, so any page with a voucher
        ' grid can call it.
        Dim oService As AWSysBase.SysServer = oPage.G_objService
        Dim oVoucher As New FinVoucher
        oVoucher.SetService(oService)
        oLine.SetService(oService)
        Dim strMsg As String = ""
        ' When the voucher may not be changed, its message is kept and the row list stays empty,
        ' so nothing is written.
        If Not oVoucher.ISChange(lVoucherID) Then strMsg = oVoucher.ErrorMessage
        ' An empty strRows counts as no rows. Text that is not a JSON array makes JArray.Parse
        ' throw.
        Dim aRows As JArray = If(strMsg = "", JArray.Parse(If(strRows = "", "[]", strRows)), New JArray)
        For Each oRow As JObject In aRows
            Dim fGet = Function(strName As String) If(oRow.GetValue(strName, StringComparison.OrdinalIgnoreCase), "").ToString().Trim()
            ' A key above 0 edits that line, but only if it loads and belongs to this voucher.
            ' Otherwise saving stops. A blank, 0 or negative key adds a line.
            If Val(fGet(strKeyField)) > 0 Then
                If Not oLine.LoadFromDB(CLng(Val(fGet(strKeyField)))) OrElse oLine.VoucherID <> lVoucherID Then strMsg = "分录" & fGet(strKeyField) & "不在该凭证中！" : Exit For
            Else
                ' Only new lines get a maker and making date. Edited lines keep theirs.
                oLine.ClearData()
                oLine.VoucherID = lVoucherID
                oLine.MakingPersonNo = oService.LG_GetParaStr(101)
                oLine.MakingDate = Now
            End If
            fFill(oLine, fGet)
            ' Computed after fFill, so 100 at rate 6.5 becomes 650.
            oLine.VouFeeAmount = oLine.FeeAmount * oLine.VouExchRate
            oLine.LatestPersonNo = oService.LG_GetParaStr(101)
            oLine.LatestDate = Now
            ' A False result stops the loop before this line is saved. Lines saved before it stay
            ' saved.
            If Not FinVoucherFee.ChangeLoad(oService, oLine.FinFeeTypeNo, oLine.VouDepartmentNo, oLine.VouSessionNo, oLine.VouUserNo, oLine.VouCostCenterNo, oLine.VouObjectNo, oLine.FinItemProjectType, strMsg) Then Exit For
            If Not oLine.SaveToDB() Then strMsg = "Save Data Error!" & oLine.ErrorMessage : Exit For
        Next
        ' Totals are recomputed whenever rows were posted, even after a stop, so lines already
        ' written are counted.
        If aRows.Count > 0 AndAlso Not oVoucher.SetVoucherCreditDebitAmount(lVoucherID) Then strMsg &= "Save Data Error!" & oVoucher.ErrorMessage
        If strMsg <> "" Then
            ' The message is escaped so quotes or line breaks in it cannot end the script string.
            oPage.Response.Write("<script>alert('" & HttpUtility.JavaScriptStringEncode(strMsg) & "');</script>")
            Return False
        End If
        ' Reloading the same address shows the grid with the saved data.
        oPage.Response.Write("<script>alert('Save Successfully!');window.location.href=window.location.href;</script>")
        Return True
    End Function
    ''' <summary>
    ''' Turns a partial code or name into a code. It matches "contains" on either column and returns
    ''' the first row's first column, or "" when the key is empty or nothing matches. ltype picks
    ''' the table: 1 objects, 2 departments, 3 sections, 4 profit centers, 5 employees, 7 currency
    ''' constants.
    ''' </summary>
    Public Function GetNo(ByVal strkey As String, ByVal ltype As Integer) As String
        Dim strsql As String = ""
        If strkey <> "" Then
            ' Apostrophes are doubled, so a'b is searched as a''b. % and _ in the key still act as
            ' LIKE wildcards.
            Dim strKeySql As String = strkey.Replace("'", "''")
            Select Case ltype
                Case 1
                    strsql = "select  ObjectNo from mtobject  where  (ObjectNo like '%" & strKeySql & "%' or ObjectNameC  like '%" & strKeySql & "%')"
                Case 2
                    strsql = "select  DepartmentNo from mtdepartment  where  (DepartmentNo like '%" & strKeySql & "%' or DepartmentNameC  like '%" & strKeySql & "%')"
                Case 3
                    strsql = "select SectionNo from MTSection where (SectionNo like '%" & strKeySql & "%' or SectionNameC  like '%" & strKeySql & "%')"
                Case 4
                    strsql = "select ProfitCenterNo from MTProfitCenter where (ProfitCenterNo like '%" & strKeySql & "%' or ProfitCenterNameC  like '%" & strKeySql & "%')"
                Case 5
                    strsql = "select EmployeeNo from MTEmployee where (EmployeeNo like '%" & strKeySql & "%' or EmployeeNameC  like '%" & strKeySql & "%')"

                Case 7
                    strsql = " select ConstValue from SysConst where ListIdx=61 and (Language0 like '%" & strKeySql & "%' or ConstValue  like '%" & strKeySql & "%')"
            End Select

            Dim dtget As DataTable = G_objService.DB_ExecSelectSQLTable(strsql, False)

            ' With several matches the first returned row wins, and without an ORDER BY the
            ' database decides which one that is.
            If Not dtget Is Nothing AndAlso dtget.Rows.Count > 0 Then
                Return G_objService.SB_MyTrim(dtget.Rows(0).Item(0).ToString())

            End If
        End If

        Return ("")


    End Function

End Class

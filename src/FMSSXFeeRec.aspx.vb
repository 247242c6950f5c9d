' Builds handling-fee accounts for a house bill from a chosen set of its order fees. Page_Load
' runs on every request. It reads HBillID and FeeIDs and sums the grouped fee totals from
' GetDatable into cAmount. On first load it also fills the form defaults and locks the form when
' CheckSXFee reports existing handling fees. Saving goes from BtnSave_ServerClick to DoSave, which
' repeats that check. For each group from GetDatable, DoSave clears oFinFee, copies the form in
' through SaveToObj, then overrides the amounts, party, transfer type, cost center and bill. lOK
' becomes 1 only after every group has saved.
Option Strict On
Imports System.Data.SqlClient
Imports Fennoza.AWFinMain
Imports Tatium.AWSysPrevlige
Imports System.CodeDom
Imports System.Drawing
Imports System.Web.UI.WebControls.Table

Partial Class FMSSXFeeRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A single fee object is reused for every group DoSave writes, so ClearData must run before
    ''' each one to keep values from the previous group out.
    ''' </summary>
    Public oFinFee As New FinFee
    Public oHBill As New AWFMSMain.SvcCBPartBill
    Public omte As New MTEmployee
    ''' <summary>
    ''' lHBillID and strFeeIDs are read in Page_Load on postbacks too, which is how DoSave knows the
    ''' bill and the fees.
    ''' </summary>
    Public lHBillID As Integer
    Public strFeeIDs As String
    ''' <summary>
    ''' cAmount starts at 0 on each request and is summed once in Page_Load.
    ''' </summary>
    Public cAmount As Decimal = 0
    ''' <summary>
    ''' lOK stays -1 unless DoSave gets through all groups.
    ''' </summary>
    Public lOK As Integer = -1

    ''' <summary>
    ''' Page_Load is wired here instead of with Handles, so this is its only subscription to Load.
    ''' </summary>
    Public Sub New()
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

#Region "Web 窗体设计器生成的代码"
    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub
#End Region


    ''' <summary>
    ''' Opens on the fees FeeIDs (OrderFeeIDs, comma separated) of house bill HBillID: cAmount is their sum and
    ''' a new handling fee starts as a receivable of the login's department, by him, today, on that sum. A bill
    ''' whose handling fees were made already is refused.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        lHBillID = CInt(G_objService.SB_MyVal(Request("HBillID")))
        strFeeIDs = G_objService.SB_MyTrim(Request("FeeIDs"))
        oFinFee.SetService(G_objService)
        oHBill.SetService(G_objService)
        omte.SetService(G_objService)
        oHBill.LoadFromDB(lHBillID)
        ' Adds up every group's total, so groups of 100.00 and 50.50 give 150.50, which is then
        ' the default unit price.
        Dim dt As DataTable = GetDatable(strFeeIDs)
        If dt IsNot Nothing Then
            For Each r As DataRow In dt.Rows
                cAmount += CDec(G_objService.SB_MyVal(r("TotalAmount")))
            Next
        End If
        ' Defaults are set only on first load, so the values a user edits survive postbacks.
        If Not IsPostBack Then
            dtFeeMakingDate.Value = Now
            mtFeeMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
            mtDepartmentNo.Value = G_objService.LG_GetParaStr(100)
            ctCreditDebitType.Value = 1
            ctExternalAuthority.Value = 1
            nmUnitPrice.Value = CDbl(cAmount)
            nmUnit.Value = 0
            nmExchangeRate.Value = 1
            Dim strErr As String = ""
            ' Only strErr is looked at, and the Boolean result is ignored.
            CheckSXFee(strFeeIDs, lHBillID, strErr)
            If strErr <> "" Then
                m_strErrorMsg = strErr
                PageLockForm()
            End If
        End If
        nmFeeTax.AttEvents = "onkeyup|calculate()"
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmUnit.AttEvents = "onkeyup|calculate()"
        PrvCheck()
    End Sub

    ''' <summary>
    ''' Makes the handling fees of the chosen fees: one per customer, transfer type and cost center of them
    ''' (GetDatable), at the rate nmFeeTax (percent) of their sum, as the form gives it otherwise (its party, or
    ''' else the customer), marked as handling fees of the bill (SXFeeFlag 1).
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strErr As String = ""
        ' The check runs again at save time because the bill may have gained handling fees since
        ' the page was opened.
        CheckSXFee(strFeeIDs, lHBillID, strErr)
        If strErr <> "" Then
            m_strErrorMsg = strErr
            Return False
        End If
        Dim dt As DataTable = GetDatable(strFeeIDs)
        ' With no groups nothing is written, and the method returns before touching oFinFee.
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            m_strErrorMsg = "请选择费用！"
            Return False
        End If
        For Each r As DataRow In dt.Rows
            ' The order matters: clear, copy the form, then override per group. Reversing the last
            ' two would lose the group's own amounts.
            oFinFee.ClearData()
            SaveToObj()
            Dim dBase As Double = G_objService.SB_MyVal(r("TotalAmount"))
            oFinFee.Obj_Acc.UnitPrice = dBase
            oFinFee.Obj_Acc.Unit = nmFeeTax.Value / 100
            ' Unit holds the rate as a fraction. For example, a base of 1234.56 at nmFeeTax 2.5
            ' gives a Unit of 0.025 and 30.864, rounded to 30.86. Math.Round here sends exact
            ' midpoints to the even digit, so 0.125 becomes 0.12.
            oFinFee.Obj_Acc.TotalFeeAmount = Math.Round(dBase * nmFeeTax.Value / 100, 2)
            ' A party typed on the form wins, and the group's customer is used only when that
            ' field is blank.
            If oFinFee.Obj_Acc.FeeObjectNo = "" Then oFinFee.Obj_Acc.FeeObjectNo = G_objService.SB_MyTrim(r("CustomerNo"))
            oFinFee.Obj_Acc.TranseferType = CInt(G_objService.SB_MyVal(r("TranseferType")))
            oFinFee.Obj_Acc.Costcenter = G_objService.SB_MyTrim(r("Costcenter"))
            oFinFee.Obj_Acc.HBillID = lHBillID
            oFinFee.Obj_Acc.SXFeeFlag = 1
            ' Stops at the first failed save. Groups saved before it are not undone here, and lOK
            ' stays -1.
            If Not oFinFee.SaveToDB() Then
                m_strErrorMsg = "Save Data Error!" & oFinFee.ErrorMessage
                Return False
            End If
        Next
        lOK = 1
        Return True
    End Function

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' The result is ignored, because failures show through m_strErrorMsg and success through
        ' lOK.
        DoSave()

    End Sub
    Private Sub ShowFrObj()


    End Sub
    ''' <summary>
    ''' Copies every form field into the fee. DoSave then overwrites UnitPrice, Unit,
    ''' TotalFeeAmount, TranseferType and Costcenter, and fills FeeObjectNo when it is blank.
    ''' </summary>
    Private Sub SaveToObj()
        oFinFee.Obj_Acc.FeeObjectNo = mtFeeObjectNo.Value
        oFinFee.Obj_Acc.MakingDate = dtFeeMakingDate.Value
        oFinFee.Obj_Acc.FeeTypeNo = mtFeeTypeNo.Value

        oFinFee.Obj_Acc.AccountType = ctAccountType.Value
        oFinFee.Obj_Acc.MakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Acc.CreditDebitType = ctCreditDebitType.Value

        oFinFee.Obj_Acc.UnitPrice = nmUnitPrice.Value
        oFinFee.Obj_Acc.Unit = nmUnit.Value
        oFinFee.Obj_Acc.TotalFeeAmount = nmTotalFeeAmount.Value
        oFinFee.Obj_Acc.CurrencyType = ctCurrencyType.Value
        oFinFee.Obj_Acc.ExchangeRate = nmExchangeRate.Value
        oFinFee.Obj_Acc.InnerFeeType = ctInnerFeeType.Value

        oFinFee.Obj_Acc.AccountNote = txtOrderFeeNote.Value
        oFinFee.Obj_Acc.DepartmentNo = mtDepartmentNo.Value
        oFinFee.Obj_Acc.Costcenter = mtCostcenter.Value

        oFinFee.Obj_Acc.ExternalAuthority = ctExternalAuthority.Value
        oFinFee.Obj_Acc.TranseferType = ctTranseferType.Value

    End Sub
    ''' <summary>
    ''' The check is per bill, not per fee. strFeeIDs is not read, and any account of the bill with
    ''' SXFeeFlag 1 makes it fail.
    ''' </summary>
    Private Function CheckSXFee(strFeeIDs As String, ByVal lHBillID As Integer, ByRef strErrMsg As String) As Boolean
        Dim strsql As String = ""
        strsql = "select HBillID from SvcHBill where  MBLCloseFlag=1 and HBillID =" & lHBillID
        strsql = "Select SvcAccount.HBillID from SvcAccount inner join SvcHBill on SvcHBill.HBillID =SvcAccount.HBillID And SvcAccount.SXFeeFlag=1 and SvcAccount.HBillID =" & lHBillID

        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(strsql, False)
        ' One matching account is enough to refuse.
        If dt.Rows.Count > 0 Then
            strErrMsg = "选取的记录中存在已生成手续费的记录，不可以再次生成"
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns one row per customer, transfer type and cost center of the chosen fees, each with
    ''' the sum of their TotalFeeAmount.
    ''' </summary>
    Private Function GetDatable(strFeeIDs As String) As DataTable
        Dim lstFeeIDs As New List(Of String)
        ' Only pieces that parse as whole numbers are kept, so "12, x,30" becomes the list 12,30
        ' and the IN list holds nothing but numbers.
        For Each strFeeID As String In (strFeeIDs & "").Split(","c)
            Dim lFeeID As Long
            If Long.TryParse(strFeeID.Trim(), lFeeID) Then
                lstFeeIDs.Add(lFeeID.ToString())
            End If
        Next
        Dim strsql As String = ""
        strsql = "select sum(SvcAccount.TotalFeeAmount) as TotalAmount,SvcOrderCustomer.CustomerNo"
        ' Grouping uses isnull(TranseferType,0), so rows with null and rows with 0 fall into the
        ' same row.
        strsql = strsql & "  ,isnull(SvcAccount.TranseferType,0) as TranseferType,SvcAccount.Costcenter "
        strsql = strsql & "  from SvcOrderFee "
        strsql = strsql & " inner join SvcAccount on SvcAccount.AccountID=SvcOrderFee.AccountID "
        strsql = strsql & " and SvcOrderFee.OrderFeeID in(" & String.Join(",", lstFeeIDs) & ")"
        strsql = strsql & " inner join SvcHBill on SvcHBill.HBillID =SvcAccount.HBillID "
        ' The customer is reached through the bill's order customer, not through the fee itself.
        strsql = strsql & " inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID=SvcHBill.OrderCustomerID"
        strsql = strsql & " group by SvcOrderCustomer.CustomerNo,isnull(SvcAccount.TranseferType,0),SvcAccount.Costcenter"
        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(strsql, False)
        Return dt
    End Function

    Private Sub PrvCheck()

    End Sub
End Class

' Records a carrier fee against a truck car bill and splits it across that bill's transport bills
' in proportion to net weight. On the first request Page_Load fills defaults from the car bill and
' the login parameters, and it puts the bill's total net weight into the unit field.
' BtnSave_ServerClick then writes one new FinFee for each transport bill and gives the last row
' any rounding remainder. SaveToObj copies the form into the FinFee's Obj_Acc and Obj_Fee parts,
' ShowFrObj copies them back, and DoSave updates the fee keyed by lMainKey or inserts a single
' one.
Imports Tatium.AWFinance
Imports ADODB
Imports AWFMSMain
Imports Tatium.AWWMSMain
Imports AWSysBase
Imports Fennoza.AWFinMain
Imports Tatium.AWSysPrevlige
Imports Tatium.AWTruckMain
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls

Public Class TMSCarFeeRec
    Inherits SysPageBase
    Public oFinFee As New FinFee
    Public oOBill As New SvcCBWholeBill
    Public omte As New MTEmployee
    ''' <summary>
    ''' Key of an existing fee record; DoSave updates that fee when this is above zero and inserts a
    ''' new one otherwise.
    ''' </summary>
    Public lMainKey As Integer
    Public lOrdetBillID As Integer
    Public dtETD As Date
    Public Title As String = "运单分摊费用页面"
    Private lCreditDebitType, lAccountType As Integer
    ''' <summary>
    ''' Starts at -1 so that Page_Load skips loading and defaulting when the query string does not
    ''' supply a positive CarBillID.
    ''' </summary>
    Dim lMyTrkCarBillID As Integer = -1
    Private oTrkCarBill As New TrkCarBill

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要删除或移动您放置在此处的以下行。
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, so the query-string IDs and the service bindings are set up again
    ''' before any click handler uses oTrkCarBill or oFinFee.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lMyTrkCarBillID = G_objService.SB_MyVal(Request("CarBillID"))
        lAccountType = G_objService.SB_MyVal(Request("AccountType"))
        lOrdetBillID = G_objService.SB_MyVal(Request("OrdetBillID"))


        oTrkCarBill.SetService(G_objService)
        oFinFee.SetService(G_objService)
        oOBill.SetService(G_objService)
        omte.SetService(g_objService)
        oOBill.LoadFromDB(lOrdetBillID)


        '需求：添加"日期"输入控件，办公室/部门带出登陆人的办公室/部门
        If Not IsPostBack Then
            ' Defaults are written only on the first request; on a postback the controls keep
            ' whatever the user entered.
            If lMyTrkCarBillID > 0 Then
                If oTrkCarBill.LoadFromDB(lMyTrkCarBillID) Then
                    mtFeeObjectNo.Value = oTrkCarBill.TruckCarrierNo

                    nmExchangeRate.Value = 1
                    ctExternalAuthority.Value = 1
                    dtFeeMakingDate.Value = Now()
                    ' Parameter 101 is also compared with SysSetUserGroup.EmployeeNo further down,
                    ' so the same value serves as both the making person and the lookup key for
                    ' the user group.
                    mtFeeMakingPersonNo.Value = g_objService.LG_GetParaStr(101)

                    mtDepartmentNo.Value = g_objService.LG_GetParaStr(100)
                    omte.LoadFromDB(g_objService.LG_GetParaStr(101))
                    mtSectionNo.Value = g_objService.LG_GetParaStr(111)


                    '默认带出计费量
                    Dim strsql As String = ""
                    Dim dt As DataTable = Nothing
                    ' The SUM aggregate has no GROUP BY, so it returns exactly one row, and its
                    ' value is null when the car bill has no transport bills; that value becomes
                    ' the default unit.
                    strsql = "Select SUM(TransBillWT-TansBillBadWT) WTCont From TrkTransBill where TrkCarBillID=" & lMyTrkCarBillID

                    dt = g_objService.DB_ExecSelectSQLTable(strsql, False)
                    If dt.Rows.Count > 0 Then
                        nmUnit.Value = G_objService.SB_MyVal(dt.Rows(0).Item("WTCont"))

                    End If
                Else
                    Me.m_strErrorMsg = "Load Data Error!" & oTrkCarBill.ErrorMessage
                    Response.Write(oTrkCarBill.ErrorMessage)
                End If
            End If
        End If
        ' Fixed input-check index read by SysPageBase; it is set on every request before PrvCheck
        ' is called.
        Me.m_lInputChkIdx = 5007
        Call Me.PrvCheck()
        dtETD = Now()


        ' Binds client-side handlers so the browser recalculates amounts as the user types; the
        ' server reads only the posted totals and does not recompute them.
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmUnit.AttEvents = "onkeyup|calculate()"
        ctTaxRateType.AttEvents = "onchange|calculate()"

        nmTotalFeeAmount.AttEvents = "onkeyup|Calculation()"
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        Me.mtDepartmentNo.SelPara = "DepartmentNo"

        Dim sqll As String
        ' Single quotes in the employee number are doubled before it is placed inside the SQL
        ' string literal.
        sqll = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(g_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim Rs As Recordset = g_objService.DB_ExecSelectSQL(sqll, False)
        If Rs.EOF = False Then '存在
            ' Only members of user group 29 can edit the department; for everyone else the control
            ' keeps the locked state it already has.
            If (g_objService.SB_MyVal(Rs.Fields.Item("UserGroupNo").Value) = 29) Then
                mtDepartmentNo.Locked = False
            End If

        End If

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick


        Dim dblOrderFeeWT As Decimal = 0
        Dim sqlDate, sIUserNo, strMsgList, strOrderNOList As String
        sqlDate = "" : sIUserNo = "" : strMsgList = "" : strOrderNOList = ""
        ' If the car bill fails to load, dblOrderFeeWT stays 0, and the check below skips the
        ' whole save without showing a message.
        If oTrkCarBill.LoadFromDB(lMyTrkCarBillID) Then
            dblOrderFeeWT = nmUnit.Value
        End If
        ' This also keeps the per-row division below from dividing by zero.
        If dblOrderFeeWT > 0 Then


            Dim sql As String = ""
            Dim dtWT As DataTable = Nothing
            Dim dblWT As Decimal = 0 '重量
            Dim dblFpWt As Decimal = 0 '分摊重量
            Dim dblTotalFpWt As Decimal = 0
            Dim dblTotalFpAmount As Decimal = 0
            Dim dblTotalAmount As Decimal = 0
            Dim blFpTaxAmount As Decimal = 0
            Dim blTotalTaxAmount As Decimal = 0
            Dim blTaxAmount As Decimal = 0
            Dim blFpTaxAmt As Decimal = 0
            Dim lOrderBillID As Integer = 0
            Dim dblFpFee As Decimal = 0
            Dim dblFpUnit As Decimal = 0 '分摊数量
            Dim DblAllFpUnit As Decimal = 0 '分摊数量之和


            dblTotalAmount = nmTotalFeeAmount.Value
            blTotalTaxAmount = nmTotalTaxAmount.Value
            blTaxAmount = nmTaxAmount.Value
            sql = ""

            sql = sql + vbCrLf + "Select "
            ' Net weight per transport bill, the same expression that Page_Load sums into the
            ' default unit.
            sql = sql + vbCrLf + vbTab + "(TransBillWT-TansBillBadWT) TransBillWT"
            sql = sql + vbCrLf + vbTab + ",TrkTransBill.OrderBillID"
            sql = sql + vbCrLf + "From "
            sql = sql + vbCrLf + vbTab + "TrkCarBill Inner Join TrkTransBill "
            sql = sql + vbCrLf + vbTab + vbTab + "On TrkCarBill.TrkCarBillID=TrkTransBill.TrkCarBillID"
            sql = sql + vbCrLf + "Where "
            sql = sql + vbCrLf + vbTab + "TrkCarBill.TrkCarBillID=" & lMyTrkCarBillID
            dtWT = g_objService.DB_ExecSelectSQLTable(sql, False)

            Dim intLoopIdx As Integer = 0
            If Not dtWT Is Nothing Then
                If dtWT.Rows.Count > 0 Then
                    For intLoopIdx = 0 To dtWT.Rows.Count - 1
                        lOrderBillID = dtWT.Rows(intLoopIdx).Item("OrderBillID")
                        ' Each row's share is its net weight divided by the unit value. For
                        ' example, with three rows of 1 and a unit of 3, every share is 0.3333.
                        dblFpWt = dtWT.Rows(intLoopIdx).Item("TransBillWT") / dblOrderFeeWT
                        ' Each row's fee is rounded to 2 decimals on its own, so the rounded
                        ' values may not add up to the total. For example, 100.00 split three ways
                        ' gives 33.33 + 33.33 + 33.33 = 99.99.
                        dblFpFee = FormatNumber(dblTotalAmount * dblFpWt, 2)
                        blFpTaxAmount = FormatNumber(blTotalTaxAmount * dblFpWt, 2)
                        blFpTaxAmt = FormatNumber(blTaxAmount * dblFpWt, 2)
                        ' Because dblOrderFeeWT is nmUnit.Value, this works out to the row's net
                        ' weight rounded to 2 decimals.
                        dblFpUnit = FormatNumber(nmUnit.Value * dblFpWt, 2)
                        dblTotalFpAmount = dblTotalFpAmount + dblFpFee
                        ' The last row absorbs the difference. In the example, dblTotalFpAmount is
                        ' 99.99, so the last fee becomes 33.33 + 0.01 = 34.34 − 1.00, that is
                        ' 33.34, and the fees then add up exactly to 100.00.
                        If intLoopIdx = dtWT.Rows.Count - 1 Then
                            If Not dblTotalFpAmount = dblTotalAmount Then
                                dblFpFee = dblFpFee + (dblTotalAmount - dblTotalFpAmount)
                            End If

                            ' The units are corrected the same way, so the units of all rows add
                            ' up exactly to nmUnit.Value.
                            If Not DblAllFpUnit + dblFpUnit = nmUnit.Value Then
                                dblFpUnit = nmUnit.Value - DblAllFpUnit
                            End If
                        End If
                        DblAllFpUnit = DblAllFpUnit + dblFpUnit

                        oFinFee.SetService(G_objService)
                        ' The same FinFee instance is reused for every row; ClearData together
                        ' with the NEW status makes each SaveToDBNew insert a separate record.
                        oFinFee.ClearData()
                        oFinFee.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SYS_OS_NEW
                        ' SaveToObj sets CreditDebitType from the form, so it must run before the
                        ' lines below, which set it to 0 and add the per-row IDs and amounts.
                        SaveToObj()
                        oFinFee.Obj_Fee.OrderBillID = lOrderBillID
                        oFinFee.Obj_Fee.TrkCarBillID = lMyTrkCarBillID
                        oFinFee.Obj_Acc.OrderBillID = lOrderBillID
                        oFinFee.Obj_Acc.InnerType = 100
                        oFinFee.Obj_Acc.CreditDebitType = 0
                        oFinFee.Obj_Acc.UnitPrice = Me.nmUnitPrice.Value
                        oFinFee.Obj_Acc.Unit = dblFpUnit
                        oFinFee.Obj_Acc.TotalFeeAmount = FormatNumber(dblFpFee, 2)
                        oFinFee.Obj_Fee.CreditDebitType = 0
                        oFinFee.Obj_Fee.UnitPrice = Me.nmUnitPrice.Value
                        oFinFee.Obj_Fee.Unit = dblFpUnit
                        oFinFee.Obj_Fee.FeeAmount = FormatNumber(dblFpFee, 2)
                        oFinFee.Obj_Acc.TotalTaxAmount = FormatNumber(blFpTaxAmount, 2)
                        oFinFee.Obj_Acc.TaxAmount = FormatNumber(blFpTaxAmt, 2)
                        ' Every row stores the full, undivided total as InitAmount, while
                        ' FeeAmount holds only that row's share.
                        oFinFee.Obj_Fee.InitAmount = FormatNumber(dblTotalAmount, 2)

                        ' On the first failed save the loop stops and returns, so the rows after
                        ' it are not written and the success script is not sent.
                        If Not oFinFee.SaveToDBNew() Then
                            strMsgList = "费用分摊保存失败"
                            Me.m_strErrorMsg = strMsgList & oFinFee.ErrorMessage
                            Return
                        End If

                    Next

                    m_strErrorMsg = "Save data successfully!" & oFinFee.ErrorMessage
                    ' On success the alert is shown and the parent's G_DialogClose is called with
                    ' 1.
                    Response.Write("<script>alert('" & m_strErrorMsg & "');  parent.G_DialogClose(1);" & "</script>")

                End If
            End If

        End If
    End Sub


    Private Function DoSave() As Boolean
        lOrdetBillID = G_objService.SB_MyVal(Request("OrdetBillID"))
        lMyTrkCarBillID = G_objService.SB_MyVal(Request("CarBillID"))

        If lMyTrkCarBillID > 0 Then
            Me.Title = "运单分摊费用页面"
            Dim strsqlOrderBillID As String = "Select OrderBillID From TrkCarBill Where TrkCarBillID=" & lMyTrkCarBillID
            Dim dtOrderBillID As DataTable = G_objService.DB_ExecSelectSQLTable(strsqlOrderBillID, False)
            If dtOrderBillID.Rows.Count > 0 Then

                ' The order bill is taken from the car bill's own OrderBillID, which replaces the
                ' OrdetBillID value from the query string.
                lOrdetBillID = dtOrderBillID.Rows(0).Item("OrderBillID")
            End If

        End If

        '检查该分单是否已被删除
        Dim oOBill As New SvcHBill
        oOBill.SetService(G_objService)
        oOBill.LoadFromDB(lOrdetBillID)
        ' A DeleteFlag of 1 blocks any fee from being added to that order bill.
        If (oOBill.DeleteFlag = 1) Then
            Response.Write("<script>alert('该分单已被人删除，无法添加费用！');</script>")
            DoSave = False

            Return False

        End If


        If lMainKey > 0 Then
            oFinFee.SetService(G_objService)
            If oFinFee.LoadFromDB(lMainKey) Then
                ' The form values are copied onto the loaded fee first, and then the latest-change
                ' stamps are set to the current time and user parameter 101.
                SaveToObj()
                oFinFee.Obj_Fee.LatestDate = Now()
                oFinFee.Obj_Fee.LatestPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.LatestDate = Now()
                oFinFee.Obj_Acc.LatestPersonNo = G_objService.LG_GetParaStr(101)
                ' A LockFeeDate other than 1900-01-01 is treated as a locked fee, and the update
                ' is refused.
                If oFinFee.Obj_Acc.LockFeeDate <> "1900-01-01" Then
                    Response.Write("<script>alert('已锁费，无法修改！');</script>")
                    DoSave = False

                    Return False
                Else
                    If Not oFinFee.SaveToDBNew() Then
                        Me.m_strErrorMsg = "Save Data Error!" & oFinFee.ErrorMessage
                        Response.Write("<script>alert('" & Me.m_strErrorMsg & "')</script>")
                    Else
                        ' After a successful save, PageAfterSaveInit receives the saved
                        ' OrderFeeID.
                        Call Me.PageAfterSaveInit(oFinFee.Obj_Fee.OrderFeeID, "", 0)
                    End If

                End If
            End If
        Else
            ' The insert path gives the single new fee the resolved order bill and the car bill
            ' ID, and sets InnerType to 100, as each row in BtnSave_ServerClick does.
            oFinFee.SetService(G_objService)
            oFinFee.ClearData()
            oFinFee.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SYS_OS_NEW
            SaveToObj()
            oFinFee.Obj_Fee.OrderBillID = lOrdetBillID
            oFinFee.Obj_Fee.TrkCarBillID = lMyTrkCarBillID
            oFinFee.Obj_Acc.OrderBillID = lOrdetBillID
            oFinFee.Obj_Acc.InnerType = 100

            If Not oFinFee.SaveToDBNew() Then
                Me.m_strErrorMsg = "Save Data Error!" & oFinFee.ErrorMessage
                Response.Write("<script>alert('" & Me.m_strErrorMsg & "')</script>")
            Else
                Call Me.PageAfterSaveInit(oFinFee.Obj_Fee.OrderFeeID, "", 0)
            End If

        End If
    End Function

    ''' <summary>
    ''' Reverse of SaveToObj: it fills the controls from Obj_Acc only, including the amount fields
    ''' that SaveToObj does not write back.
    ''' </summary>
    Private Sub ShowFrObj()
        mtFeeObjectNo.Value = oFinFee.Obj_Acc.FeeObjectNo
        dtFeeMakingDate.Value = oFinFee.Obj_Acc.MakingDate
        mtSectionNo.Value = oFinFee.Obj_Acc.SectionNo
        mtFeeTypeNo.Value = oFinFee.Obj_Acc.FeeTypeNo
        ctAccountType.Value = oFinFee.Obj_Acc.AccountType
        mtFeeMakingPersonNo.Value = oFinFee.Obj_Acc.MakingPersonNo
        ctCreditDebitType.Value = oFinFee.Obj_Acc.CreditDebitType

        ctTaxRateType.Value = oFinFee.Obj_Acc.TaxRateType
        nmUnitPrice.Value = oFinFee.Obj_Acc.UnitPrice
        nmUnit.Value = oFinFee.Obj_Acc.Unit
        nmTotalFeeAmount.Value = oFinFee.Obj_Acc.TotalFeeAmount
        ctCurrencyType.Value = oFinFee.Obj_Acc.CurrencyType
        nmExchangeRate.Value = oFinFee.Obj_Acc.ExchangeRate
        ctInnerFeeType.Value = oFinFee.Obj_Acc.InnerFeeType
        txtOrderFeeNote.Value = oFinFee.Obj_Acc.AccountNote
        mtDepartmentNo.Value = oFinFee.Obj_Acc.DepartmentNo
        mtCostcenter.Value = oFinFee.Obj_Acc.Costcenter
        mtCostBranchNo.Value = oFinFee.Obj_Acc.CostBranchNo
        ctExternalAuthority.Value = oFinFee.Obj_Acc.ExternalAuthority
    End Sub
    ''' <summary>
    ''' Copies the form values into both parts of oFinFee but writes no IDs, units or amounts;
    ''' callers set those afterwards.
    ''' </summary>
    Private Sub SaveToObj()
        oFinFee.Obj_Acc.SectionNo = mtSectionNo.Value
        oFinFee.Obj_Acc.FeeObjectNo = mtFeeObjectNo.Value
        oFinFee.Obj_Acc.MakingDate = dtFeeMakingDate.Value
        oFinFee.Obj_Acc.FeeTypeNo = mtFeeTypeNo.Value
        oFinFee.Obj_Acc.AccountType = ctAccountType.Value

        oFinFee.Obj_Acc.MakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Acc.CreditDebitType = ctCreditDebitType.Value
        oFinFee.Obj_Acc.TaxRateType = Me.ctTaxRateType.Value
        oFinFee.Obj_Acc.CurrencyType = ctCurrencyType.Value
        oFinFee.Obj_Acc.ExchangeRate = nmExchangeRate.Value
        oFinFee.Obj_Acc.InnerFeeType = ctInnerFeeType.Value
        oFinFee.Obj_Acc.AccountNote = txtOrderFeeNote.Value
        oFinFee.Obj_Acc.DepartmentNo = mtDepartmentNo.Value
        oFinFee.Obj_Acc.Costcenter = mtCostcenter.Value
        oFinFee.Obj_Acc.CostBranchNo = mtCostBranchNo.Value
        oFinFee.Obj_Acc.ExternalAuthority = ctExternalAuthority.Value

        oFinFee.Obj_Fee.MakingDate = dtFeeMakingDate.Value
        oFinFee.Obj_Fee.MakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Fee.MakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Fee.FeeTypeNo = Me.mtFeeTypeNo.Value
        oFinFee.Obj_Fee.FeeObjectNo = Me.mtFeeObjectNo.Value
    End Sub


    Private Sub PrvCheck()

    End Sub


End Class

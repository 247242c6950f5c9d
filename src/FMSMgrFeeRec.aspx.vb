' Shows and edits one fee record held in oFinFee, which has a fee part (Obj_Fee) and an account
' part (Obj_Acc). On the first request the form is filled from a stored record (MainKey), from a
' record being copied (OldID), or from defaults. ShowFrObj copies the object into the controls and
' SaveToObj copies them back. DoSave first checks the Mgrcost codes through ChangeLoad, then
' either reloads and updates the existing record or builds and inserts a new one. The New button
' reloads the page with OldID to start a copy.
Partial Public Class FMSMgrFeeRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A new FinFee is created on every request, so DoSave reloads from the database instead of
    ''' relying on what the first load put here.
    ''' </summary>
    Public oFinFee As New Fennoza.AWFinMain.FinFee()
    Public lMainKey, lolderID As Int32
    Dim lCreditDebitType As Int32
    Dim lAccountType As Int32
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The query values are read on every request, including postbacks, so lMainKey still names
        ' the record when BtnSave or BtnNew runs. The checks below treat values of zero or less as
        ' absent.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lolderID = G_objService.SB_MyVal(Request("OldID"))
        lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))
        lAccountType = G_objService.SB_MyVal(Request("AccountType"))
        oFinFee.SetService(G_objService)
        ' The form is filled only on the first request; on postback the controls keep the posted
        ' values, which SaveToObj then reads.
        If Not IsPostBack Then
            If (lMainKey > 0) Then
                If oFinFee.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oFinFee.ErrorMessage
                    Response.Write(Server.HtmlEncode(oFinFee.ErrorMessage))
                End If
                ' When FinOverFlag on the account part is 1, PageLockForm locks the form.
                If (oFinFee.Obj_Acc.FinOverFlag = 1) Then
                    Call PageLockForm()
                End If
            Else
                ' Copy mode shows the OldID record, then clears AccountCode after that first
                ' ShowFrObj, so the second ShowFrObj below shows an empty account code along with
                ' the copied values.
                If (lolderID > 0) Then
                    oFinFee.LoadFromDB(lolderID)
                    ShowFrObj()
                    oFinFee.Obj_Acc.AccountCode = ""
                Else
                    ' Defaults for a blank record: exchange rate 1, unit 1 and Mgrcost flag 1.
                    oFinFee.Obj_Acc.ExchangeRate = 1
                    oFinFee.Obj_Acc.MgrcostFeeFlag = 1
                    oFinFee.Obj_Acc.Unit = 1
                End If
                ' These values override both the copied and the default record, and the following
                ' ShowFrObj puts them on the form.
                oFinFee.Obj_Fee.FeeMakingDate = Now()
                oFinFee.Obj_Fee.FeeMakingPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)
                oFinFee.Obj_Acc.CreditDebitType = lCreditDebitType
                oFinFee.Obj_Acc.FeeObjectNo = "0001"
                ShowFrObj()
            End If
        Else

        End If
        ' These client handlers are bound on every request: keystrokes in unit price or unit call
        ' calculate(), and a currency change calls GetExchRate().
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmUnit.AttEvents = "onkeyup|calculate()"
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        m_lInputChkIdx = 5016
        Call PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub
    Private Sub BtnNew_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNew.ServerClick
        ' New works only once the record has a key. It reloads this page with OldID, so Page_Load
        ' takes the copy path; otherwise it shows an alert asking the user to save first.
        If (lMainKey > 0) Then
            Dim mainKey As Integer = lMainKey
            Response.Redirect("../CargoFMS/FMSMgrFeeRec.aspx?OldID=" & mainKey)
        Else
            Response.Write("<script>alert('请先点保存哦，喵~');</script>")
        End If
    End Sub
    '保存数据
    Private Function DoSave() As Boolean
        Dim strMsg As String = ""
        ' ChangeLoad receives the six Mgrcost codes from the form plus the constant 1. If it
        ' returns False, strMsg is shown in an alert and nothing is saved.
        If Not Fennoza.AWFinMain.FinVoucherFee.ChangeLoad(G_objService, mtMgrcostFeeTypeNo.Value, mtMgrcostFeeDepartmentNo.Value, mtMgrcostFeeSessionNo.Value, _
            mtMgrcostFeeUserNo.Value, mtMgrcostFeeCostCenterNo.Value, mtMgrcostFeeObjectNo.Value, 1, strMsg) Then
            Response.Write("<script>alert('" + System.Web.HttpUtility.JavaScriptStringEncode(strMsg) + "');</script>")
            Return False
        End If
        ' An existing record is read fresh from the database before the form values are laid over
        ' it, so fields that SaveToObj does not set keep their stored values. Both parts then get
        ' the latest date and person.
        If lMainKey > 0 Then
            oFinFee.SetService(G_objService)
            If oFinFee.LoadFromDB(lMainKey) Then
                SaveToObj()
                oFinFee.Obj_Fee.LatestDate = Now()
                oFinFee.Obj_Fee.LatestPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.LatestDate = Now()
                oFinFee.Obj_Acc.LatestPersonNo = G_objService.LG_GetParaStr(101)
                If Not oFinFee.SaveToDB() Then
                    m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
                    Response.Write("<script>alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
                Else
                    ' The saved OrderFeeID is passed as a string to PageAfterSaveInit.
                    Call PageAfterSaveInit(CStr(oFinFee.Obj_Fee.OrderFeeID), "", 0)
                End If
            Else
                m_strErrorMsg = "Load Data Error!" + oFinFee.ErrorMessage
                Response.Write("<script>alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
            End If
        Else
            ' A new record is cleared and marked EDIT_LookAdd before the form values are applied.
            ' AccountCode comes from ACCNo(). InnerType, HBillID and OrderBillID are set after
            ' SaveToObj, so the form cannot override them.
            oFinFee.SetService(G_objService)
            oFinFee.ClearData()
            oFinFee.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.EDIT_LookAdd
            SaveToObj()
            oFinFee.Obj_Acc.AccountCode = oFinFee.ACCNo()
            oFinFee.Obj_Acc.InnerType = 0
            oFinFee.Obj_Acc.HBillID = -1
            oFinFee.Obj_Acc.OrderBillID = -1
            If Not oFinFee.SaveToDB() Then
                m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
                Response.Write("<script>alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
            Else
                Call PageAfterSaveInit(CStr(oFinFee.Obj_Fee.OrderFeeID), "", 0)
            End If

        End If
    End Function

    ''' <summary>
    ''' txtAccountCode is shown here but never read back in SaveToObj, so the account code is set
    ''' only by ACCNo when a record is inserted.
    ''' </summary>
    Private Sub ShowFrObj()
        txtAccountCode.Value = oFinFee.Obj_Acc.AccountCode
        mtFeeObjectNo.Value = oFinFee.Obj_Acc.FeeObjectNo
        dtFeeMakingDate.Value = oFinFee.Obj_Fee.FeeMakingDate
        mtFeeTypeNo.Value = oFinFee.Obj_Acc.FeeTypeNo
        mtFeeMakingPersonNo.Value = oFinFee.Obj_Fee.FeeMakingPersonNo
        ctCreditDebitType.Value = oFinFee.Obj_Acc.CreditDebitType
        ctTaxRateType.Value = oFinFee.Obj_Acc.TaxRateType
        nmUnitPrice.Value = oFinFee.Obj_Acc.UnitPrice
        nmUnit.Value = oFinFee.Obj_Acc.Unit
        nmTotalFeeAmount.Value = oFinFee.Obj_Acc.TotalFeeAmount
        ctCurrencyType.Value = oFinFee.Obj_Acc.CurrencyType
        nmExchangeRate.Value = oFinFee.Obj_Acc.ExchangeRate
        txtOrderFeeNote.Value = oFinFee.Obj_Fee.OrderFeeNote
        mtDepartmentNo.Value = oFinFee.Obj_Acc.DepartmentNo

        ctMgrcostFeeFlag.Value = oFinFee.Obj_Acc.MgrcostFeeFlag
        mtMgrcostFeeTypeNo.Value = oFinFee.Obj_Acc.MgrcostFeeTypeNo
        txtMgrcostFeeRemark.Value = oFinFee.Obj_Acc.MgrcostFeeRemark
        mtMgrcostFeeDepartmentNo.Value = oFinFee.Obj_Acc.MgrcostFeeDepartmentNo
        mtMgrcostFeeSessionNo.Value = oFinFee.Obj_Acc.MgrcostFeeSessionNo
        mtMgrcostFeeUserNo.Value = oFinFee.Obj_Acc.MgrcostFeeUserNo
        mtMgrcostFeeCostCenterNo.Value = oFinFee.Obj_Acc.MgrcostFeeCostCenterNo
        mtMgrcostFeeObjectNo.Value = oFinFee.Obj_Acc.MgrcostFeeObjectNo
        ctFinItemProjectType.Value = oFinFee.Obj_Acc.FinItemProjectType

    End Sub
    ''' <summary>
    ''' The field list must match ShowFrObj; a field added to only one of the two is either never
    ''' shown or never saved.
    ''' </summary>
    Private Sub SaveToObj()
        oFinFee.Obj_Acc.FeeObjectNo = mtFeeObjectNo.Value
        oFinFee.Obj_Fee.FeeMakingDate = dtFeeMakingDate.Value
        oFinFee.Obj_Acc.FeeTypeNo = mtFeeTypeNo.Value
        oFinFee.Obj_Fee.FeeMakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Acc.CreditDebitType = ctCreditDebitType.Value
        oFinFee.Obj_Acc.TaxRateType = ctTaxRateType.Value
        oFinFee.Obj_Acc.Unit = nmUnit.Value
        oFinFee.Obj_Acc.TotalFeeAmount = nmTotalFeeAmount.Value
        oFinFee.Obj_Acc.UnitPrice = nmUnitPrice.Value
        oFinFee.Obj_Acc.CurrencyType = ctCurrencyType.Value
        oFinFee.Obj_Acc.ExchangeRate = nmExchangeRate.Value
        oFinFee.Obj_Fee.OrderFeeNote = txtOrderFeeNote.Value
        oFinFee.Obj_Acc.DepartmentNo = mtDepartmentNo.Value
        oFinFee.Obj_Acc.MgrcostFeeFlag = ctMgrcostFeeFlag.Value
        oFinFee.Obj_Acc.MgrcostFeeTypeNo = mtMgrcostFeeTypeNo.Value
        oFinFee.Obj_Acc.MgrcostFeeRemark = txtMgrcostFeeRemark.Value
        oFinFee.Obj_Acc.MgrcostFeeDepartmentNo = mtMgrcostFeeDepartmentNo.Value
        oFinFee.Obj_Acc.MgrcostFeeSessionNo = mtMgrcostFeeSessionNo.Value
        oFinFee.Obj_Acc.MgrcostFeeUserNo = mtMgrcostFeeUserNo.Value
        oFinFee.Obj_Acc.MgrcostFeeCostCenterNo = mtMgrcostFeeCostCenterNo.Value
        oFinFee.Obj_Acc.MgrcostFeeObjectNo = mtMgrcostFeeObjectNo.Value
        oFinFee.Obj_Acc.FinItemProjectType = ctFinItemProjectType.Value
    End Sub

    Private Sub PrvCheck()

    End Sub
End Class

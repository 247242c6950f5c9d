' Provides the server-side logic of a web page for editing one input-fee record that belongs to
' the fee group named by the MainNo request value. On the first request it either loads an
' existing record by MainKey and marks the page as editing, or prepares a draft with defaults from
' the fee group and the request. ViewState carries the record status and key across postbacks,
' because the record object is rebuilt on every request. ShowFrObj copies the record's fields into
' the controls, and SaveToObj copies them back. Save and New both run through these two routines.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSysBase.SysConst
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports AWSvcMain
Public Class MTTsInputFeeWMS
    Inherits SysPageBase
    ''' <summary>
    ''' A new instance is created for each request and keeps no data between postbacks, which is why
    ''' DoSave reloads it by key before an edit.
    ''' </summary>
    Public oDan As New TsInputFee
    Public strMainNo As String
    Public lCreditDebitType As String
    Public oMTFeeGroup As New MTFeeGroup

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oDan.SetService(G_objService)
        oMTFeeGroup.SetService(G_objService)
        ' MainNo and CreditDebitType are read on every request, postbacks included, because DoSave
        ' and the draft defaults depend on them.
        strMainNo = G_objService.SB_MyTrim(Request("MainNo"))
        lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))

        Dim intKey As Integer
        ' The status stays draft unless a record is loaded successfully below.
        Dim intObjStatus As SysObjStatusConstants = SysObjStatusConstants.G_ObjDraft
        If IsPostBack = False Then
            intKey = G_objService.SB_MyVal(Request("MainKey"))
            ' Any key that is not positive is stored as -1, the marker for a record not yet saved;
            ' for example, MainKey=0 gives -1.
            If intKey > 0 Then
                ViewState("VS_IDKey") = intKey
            Else
                ViewState("VS_IDKey") = -1
            End If

            If (intKey > 0) Then
                '*** 透過ID取得訂單資訊
                If (oDan.LoadFromDB(intKey)) Then
                    intObjStatus = SysObjStatusConstants.G_ObjEdit
                    ViewState("VS_ObjStatus") = intObjStatus
                    ShowFrObj()
                Else
                    ' On a failed load the error is kept for the page and also written straight
                    ' into the response, and the status is not stored in ViewState.
                    m_strErrorMsg = "Load Data Error!" & oDan.ErrorMessage
                    Response.Write(oDan.ErrorMessage)
                End If
            Else
                ' For a new record the fee group supplies the default customer; if the group
                ' lookup fails, DefObjectNo keeps its initial value.
                If oMTFeeGroup.LoadFromDB(strMainNo) Then
                    '*** 僅對批次報價單設定預設委託人(對象單元號碼)
                    oDan.DefObjectNo = oMTFeeGroup.CustomerNo
                End If
                oDan.CreditDebitType = lCreditDebitType '要一律進貨還是出貨?
                oDan.AccountType = 2
                oDan.UnitType = 12 '重量Kgs
                ShowFrObj()
            End If
        Else

        End If
        ' Button captions and tooltips are looked up by caption ID on every request, so they are
        ' refreshed on postbacks too.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        BtnNew.Value = G_objService.DB_GetFieldCaption(7004000)
        BtnNew.Attributes("title") = G_objService.DB_GetFieldCaption(7004001)
    End Sub



    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Sub BtnNew_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnNew.ServerClick
        DoNew()
    End Sub

    ''' <summary>
    ''' A draft is saved with the group number taken from the request, while an edited record is
    ''' first reloaded by its ViewState key and then overlaid with the form values, so fields the
    ''' form does not carry (such as FeeGroupNo) keep their stored values.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim RC As Boolean
        Dim strKey As String
        Dim intObjStatus As SysObjStatusConstants
        intObjStatus = G_GetFormObjStatus(ViewState("VS_ObjStatus"))
        oDan.SetService(G_objService)
        Select Case intObjStatus
            Case SysObjStatusConstants.G_ObjDraft
                oDan.FeeGroupNo = strMainNo
                SaveToObj()
                If oDan.SaveToDB Then
                    ' After the first successful save, the status and the new InputFeeID are
                    ' stored, so the next save takes the edit branch instead of saving again as a
                    ' draft.
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.G_ObjEdit
                    ViewState("VS_IDKey") = oDan.InputFeeID
                    PageAfterSaveInit(oDan.InputFeeID, "MainNo=" & strMainNo, 1)
                Else
                    m_strErrorMsg = "Save Data Error!" & oDan.ErrorMessage
                End If
            Case SysObjStatusConstants.G_ObjEdit
                strKey = G_GetFormIDKeyStr(ViewState("VS_IDKey"))
                If oDan.LoadFromDB(strKey) Then
                    SaveToObj()
                    If oDan.SaveToDB() Then
                        ViewState("VS_ObjStatus") = SysObjStatusConstants.G_ObjEdit
                    Else
                        m_strErrorMsg = "objStatus=" & Convert.ToString(oDan.ObjStatus) & "Save Data Error!" & oDan.ErrorMessage
                    End If
                Else
                    m_strErrorMsg = "Save Data But Load Error!" & oDan.ErrorMessage & "Key=" & Convert.ToString(strKey)
                End If
        End Select
        Return RC
    End Function

    ''' <summary>
    ''' Resets the page to draft with key -1, then carries over a subset of the current control
    ''' values so the new entry starts from them; FeeTypeNo, Discount, FeeRule, InputFeeType and the
    ''' stock day counts are not copied and show the fresh object's values.
    ''' </summary>
    Private Function DoNew() As Boolean
        ViewState("VS_ObjStatus") = SysObjStatusConstants.G_ObjDraft
        ViewState("VS_IDKey") = -1
        If IsPostBack Then
            oDan.FeeObjectType = ctFeeObjectType.Value
            oDan.CreditDebitType = ctCreditDebitType.Value
            oDan.CurrencyType = ctCurrencyType.Value
            oDan.AccountType = ctAccountType.Value
            oDan.FeePayType = ctFeePayType.Value
            oDan.UnitType = ctUnitType.Value
            oDan.Note = txtNote.Value
            oDan.UnitPrice = nmUnitPrice.Value
            oDan.TaxAmount = ctTaxAmount.Value
            oDan.DefObjectNo = mtDefObjectNo.Value
            oDan.MinFee = nmMinFee.Value
            oDan.UnitType1 = ctUnitType1.Value
            oDan.CarType = ctCarType.Value
            oDan.UnitPriceCC = nmUnitPriceCC.Value
            oDan.ProfitCenterNo = mtProfitCenterNo.Value
            oDan.DepartmentNo = mtDepartmentNo.Value
        End If
        ShowFrObj()
    End Function

    ''' <summary>
    ''' Copies the same fields that SaveToObj reads back, so both routines must be kept in step when
    ''' a field is added.
    ''' </summary>
    Private Sub ShowFrObj()
        mtFeeTypeNo.Value = oDan.FeeTypeNo
        ctCurrencyType.Value = oDan.CurrencyType
        ctCreditDebitType.Value = oDan.CreditDebitType
        ctAccountType.Value = oDan.AccountType
        ctFeePayType.Value = oDan.FeePayType
        ctFeeObjectType.Value = oDan.FeeObjectType
        nmUnitPrice.Value = oDan.UnitPrice
        ctUnitType.Value = oDan.UnitType
        txtNote.Value = oDan.Note
        nmMinFee.Value = oDan.MinFee
        nmDiscount.Value = oDan.Discount
        ctUnitType1.Value = oDan.UnitType1
        mtDefObjectNo.Value = oDan.DefObjectNo
        ctTaxAmount.Value = oDan.TaxAmount
        txtFeeRule.Value = oDan.FeeRule
        ctInputFeeType.Value = oDan.InputFeeType
        nmStkFromDayCount.Value = oDan.StkFromDayCount
        nmStkToDayCount.Value = oDan.StkToDayCount
        ctCarType.Value = oDan.CarType
        nmUnitPriceCC.Value = oDan.UnitPriceCC
        mtProfitCenterNo.Value = oDan.ProfitCenterNo
        mtDepartmentNo.Value = oDan.DepartmentNo
    End Sub

    Private Sub SaveToObj()
        oDan.FeeTypeNo = mtFeeTypeNo.Value
        oDan.CurrencyType = ctCurrencyType.Value
        oDan.CreditDebitType = ctCreditDebitType.Value
        oDan.AccountType = ctAccountType.Value
        oDan.FeePayType = ctFeePayType.Value
        oDan.FeeObjectType = ctFeeObjectType.Value
        oDan.UnitPrice = nmUnitPrice.Value
        oDan.UnitType = ctUnitType.Value
        oDan.Note = txtNote.Value
        oDan.MinFee = nmMinFee.Value
        oDan.Discount = nmDiscount.Value
        oDan.UnitType1 = ctUnitType1.Value
        oDan.DefObjectNo = mtDefObjectNo.Value
        oDan.TaxAmount = ctTaxAmount.Value
        oDan.FeeRule = txtFeeRule.Value
        oDan.InputFeeType = ctInputFeeType.Value
        ' Stock day counts are rounded to three decimals before saving; for example, 2.34567
        ' becomes 2.346.
        oDan.StkFromDayCount = Math.Round(nmStkFromDayCount.Value, 3)
        oDan.StkToDayCount = Math.Round(nmStkToDayCount.Value, 3)
        oDan.CarType = ctCarType.Value
        oDan.UnitPriceCC = nmUnitPriceCC.Value
        oDan.ProfitCenterNo = mtProfitCenterNo.Value
        oDan.DepartmentNo = mtDepartmentNo.Value
    End Sub

End Class

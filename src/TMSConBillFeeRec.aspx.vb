Imports AWWebSvrCtl.CustomControls
Imports Tatium
Imports AWSysBase.SysConst
Imports System.Math
Imports AWFMSMainBase
Imports AWFMSMain
Imports Fennoza.AWFinMain

Partial Public Class TMSConBillFeeRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Fee business object that the page loads, shows, fills from the form and saves; each request
    ''' sets its service before use.
    ''' </summary>
    Public oFinFee As New FinFee
    '
    Public oOBill As New AWFMSMain.SvcCBWholeBill()
    '
    Public lMainKey As Int32
    ''' <summary>
    ''' Order bill the fee belongs to. It is taken from the request, replaced by the stored fee's
    ''' own value when an existing fee loads, and read again from the request in DoSave.
    ''' </summary>
    Public lMyOrderBillID As Int32
    ''' <summary>
    ''' Credit/debit type from the request; it is used only as the default for a new fee.
    ''' </summary>
    Dim lCreditDebitType As Int32

    ''' <summary>
    ''' Consolidated bill ID from the request; it is written to the fee only when a new fee is
    ''' created.
    ''' </summary>
    Dim lMyConBillID As Int32 = 0

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Query values are read on every request, postbacks included, because DoSave relies on
        ' lMainKey to choose between update and insert. A missing or zero MainKey means a new fee.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        '确定借贷类型
        lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))
        lMyConBillID = G_objService.SB_MyVal(Request("ConBillID"))
        lMyOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        '
        oFinFee.SetService(G_objService)
        oOBill.SetService(G_objService)
        If Not IsPostBack Then

            If lMainKey > 0 Then
                ' On the first view, an existing fee is loaded and copied into the controls. If
                ' loading fails, the error text is both kept and written straight into the
                ' response.
                If oFinFee.LoadFromDB(lMainKey) = True Then
                    lMyOrderBillID = oFinFee.Obj_Acc.OrderBillID
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oFinFee.ErrorMessage
                    Response.Write(oFinFee.ErrorMessage)
                End If
            Else
                ' A new fee is given defaults before display: the creator, department and section
                ' come from the logged-in session parameters, and the exchange rate is 1 until the
                ' currency control's GetExchRate script replaces it.
                oFinFee.Obj_Acc.ExternalAuthority = 1
                oFinFee.Obj_Acc.MakingDate = Now()
                oFinFee.Obj_Acc.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)
                oFinFee.Obj_Acc.SectionNo = G_objService.LG_GetParaStr(111)
                oFinFee.Obj_Acc.CreditDebitType = lCreditDebitType
                oFinFee.Obj_Acc.CostBranchNo = oOBill.Obj_OrderBill.DepartmentNo
                oFinFee.Obj_Acc.ExchangeRate = 1


                oFinFee.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)

                oFinFee.Obj_Acc.TaxRateType = 1090
                ' Limits the section picker with an extra SQL filter built from the fee-object
                ' control's current value.
                mtSectionNo.AttSQL = "And Innertype=" & 2 & " And DepartmentNo='" & mtFeeObjectNo.Value & "'"
                Call ShowFrObj()
            End If

        Else

        End If
        ' Account type 3 locks only the account-type control; the rest of the form stays editable.
        If oFinFee.Obj_Acc.AccountType = 3 Then
            Me.ctAccountType.Locked = True
        End If

        '系统自动生成的信息，只可选择不可以修改
        If oFinFee.Obj_Acc.InnerFeeType <> 0 Then
            Call PageLockForm()
        End If

        m_lInputChkIdx = 5007
        '
        Call PrvCheck()
        '
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        ' Amount and tax fields are recalculated by browser script on each key or selection
        ' change. The server only copies the resulting values in SaveToObj and does no arithmetic
        ' itself.
        nmUnit.AttEvents = "onkeyup|calculate()"
        ctTaxRateType.AttEvents = "onchange|calculate()"
        nmTotalFeeAmount.AttEvents = "onkeyup|Calculation()"
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        mtDepartmentNo.SelPara = "DepartmentNo"

        ' A single nonzero status flag is enough to lock the whole form.
        If oFinFee.Obj_Acc.CheckFlag <> 0 Or oFinFee.Obj_Acc.PayFlag <> 0 _
        Or oFinFee.Obj_Acc.PrintFlag <> 0 _
        Or oFinFee.Obj_Acc.OverFlag <> 0 Or oFinFee.Obj_Acc.FinOverFlag <> 0 Or oFinFee.Obj_Acc.FinCloseFlag <> 0 Or oFinFee.Obj_Acc.ConfirmFlag <> 0 Then
            '不可以修改
            Call PageLockForm()
        End If

    End Sub


    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub


    ''' <summary>
    ''' Before any save, the order bill is loaded by the posted OrderBillID. If that bill is marked
    ''' deleted, an alert is written and nothing is saved.
    ''' </summary>
    Private Function DoSave() As Boolean
        '

        lMyOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))


        Dim oOrderBill As New AWFMSMain.SvcHBill()
        oOrderBill.SetService(G_objService)
        oOrderBill.LoadFromDB(lMyOrderBillID)

        If oOrderBill.DeleteFlag = 1 Then
            Response.Write("<script>alert('该分单已被人删除，无法添加费用！');</script>")
            Return False
        End If
        '
        If (lMainKey > 0) Then
            oFinFee.SetService(G_objService)
            ' When editing, the fee is reloaded from the database so stored fields with no control
            ' keep their values. The form values are then laid over it, and both the fee part and
            ' the account part get the current user and time as latest editor.
            If oFinFee.LoadFromDB(lMainKey) = True Then
                Call SaveToObj()
                oFinFee.Obj_Fee.LatestDate = Now()
                oFinFee.Obj_Fee.LatestPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.LatestDate = Now()
                oFinFee.Obj_Acc.LatestPersonNo = G_objService.LG_GetParaStr(101)
                '
                If oFinFee.Obj_Acc.LockFeeDate <> "1900-01-01" Then
                    Response.Write("<script>alert('已锁费，无法修改！');</script>")
                    Return False
                End If
                If oFinFee.SaveToDBNew() = False Then
                    m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
                    ' The error text is JavaScript-encoded so quotes or line breaks in it cannot
                    ' break the alert script.
                    Response.Write("<script>alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "')</script>")
                Else

                    '刷新本页面，刷新父页面
                    Call PageAfterSaveInit(oFinFee.Obj_Fee.OrderFeeID, "", 0)
                End If
            End If
            '
        Else
            oFinFee.SetService(G_objService)
            ' ClearData and ObjStatus 0 reset the object, so the save goes down the new-record
            ' path of SaveToDBNew, not an update of whatever was loaded earlier.
            oFinFee.ClearData()
            oFinFee.ObjStatus = 0
            Call SaveToObj()
            ' The order-bill link is set on both the fee and the account parts, while the
            ' consolidated bill ID goes on the fee part only.
            oFinFee.Obj_Fee.OrderBillID = lMyOrderBillID
            oFinFee.Obj_Acc.OrderBillID = lMyOrderBillID
            oFinFee.Obj_Fee.ConBillID = lMyConBillID
            oFinFee.Obj_Acc.InnerType = 100
            If oFinFee.SaveToDBNew() = False Then
                m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
                Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) & "')</script>")
            Else
                '刷新本页面，刷新父页面
                Call PageAfterSaveInit(oFinFee.Obj_Fee.OrderFeeID, "", 0)
            End If
        End If
        '
    End Function

    ''' <summary>
    ''' Copies the fee's account and fee parts into the page controls; SaveToObj is its reverse.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.mtFeeObjectNo.Value = oFinFee.Obj_Acc.FeeObjectNo
        '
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
        '
        mtDepartmentNo.Value = oFinFee.Obj_Acc.DepartmentNo
        mtCostcenter.Value = oFinFee.Obj_Acc.Costcenter
        mtCostBranchNo.Value = oFinFee.Obj_Acc.CostBranchNo
        ctExternalAuthority.Value = oFinFee.Obj_Acc.ExternalAuthority
        ctAccountPayType.Value = oFinFee.Obj_Acc.AccountPayType
        nmTotalTaxAmount.Value = oFinFee.Obj_Acc.TotalTaxAmount
        nmTaxAmount.Value = oFinFee.Obj_Acc.TaxAmount
        ' txtOrderFeeNote was already set from AccountNote above. This later assignment wins, so
        ' the field shows the fee part's note.
        txtOrderFeeNote.Value = oFinFee.Obj_Fee.OrderFeeNote
        '
    End Sub

    Private Sub SaveToObj()
        oFinFee.Obj_Acc.SectionNo = mtSectionNo.Value
        oFinFee.Obj_Acc.FeeObjectNo = Me.mtFeeObjectNo.Value
        oFinFee.Obj_Acc.MakingDate = dtFeeMakingDate.Value
        oFinFee.Obj_Acc.FeeTypeNo = mtFeeTypeNo.Value
        oFinFee.Obj_Acc.AccountType = ctAccountType.Value
        oFinFee.Obj_Acc.MakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Acc.CreditDebitType = ctCreditDebitType.Value
        oFinFee.Obj_Acc.TaxRateType = ctTaxRateType.Value
        oFinFee.Obj_Acc.UnitPrice = nmUnitPrice.Value
        oFinFee.Obj_Acc.Unit = nmUnit.Value
        oFinFee.Obj_Acc.TotalFeeAmount = nmTotalFeeAmount.Value
        oFinFee.Obj_Acc.CurrencyType = ctCurrencyType.Value
        oFinFee.Obj_Acc.ExchangeRate = nmExchangeRate.Value
        oFinFee.Obj_Acc.InnerFeeType = ctInnerFeeType.Value
        oFinFee.Obj_Acc.AccountNote = txtOrderFeeNote.Value
        '
        oFinFee.Obj_Acc.DepartmentNo = mtDepartmentNo.Value
        oFinFee.Obj_Acc.Costcenter = mtCostcenter.Value
        oFinFee.Obj_Acc.CostBranchNo = mtCostBranchNo.Value
        oFinFee.Obj_Acc.ExternalAuthority = ctExternalAuthority.Value
        oFinFee.Obj_Acc.AccountPayType = ctAccountPayType.Value
        oFinFee.Obj_Acc.TotalTaxAmount = nmTotalTaxAmount.Value
        oFinFee.Obj_Acc.TaxAmount = nmTaxAmount.Value
        ' The single note control feeds both the fee note and the account note, so after a save
        ' the two hold the same text.
        oFinFee.Obj_Fee.OrderFeeNote = Me.txtOrderFeeNote.Value
        oFinFee.Obj_Acc.AccountNote = Me.txtOrderFeeNote.Value
    End Sub

    Private Sub PrvCheck()
    End Sub
End Class

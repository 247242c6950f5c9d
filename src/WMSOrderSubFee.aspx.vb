' Edits one order fee record held in oFee. Page_Load binds the service, then either loads the
' record named by m_lKeyID or seeds a new one from query-string defaults, and copies it into the
' controls through ShowFrObj. It then locks the form when the fee is tied to an account or its
' order bill has its fee lock set. BtnSave_ServerClick copies the controls back through SaveToObj
' and writes the record. BtnNew_ServerClick passes the parent links and types on to
' PageAfterSaveInit.
Imports AWSysBase.SysConst

Public Class WMSOrderSubFee
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Created anew with each page instance, so nothing in it survives between requests; every
    ''' handler must load or fill it again before use.
    ''' </summary>
    Dim oFee As New AWFMSMainBase.SvcOrderFee
    ''' <summary>
    ''' Set to 1 by the save handler whether the save succeeded or not, and left at 0 on every other
    ''' request.
    ''' </summary>
    Public lOK As Integer = 0

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call oFee.SetService(G_objService)

        If Page.IsPostBack = False Then
            ' A positive key means an existing record; zero or less means a new one.
            If m_lKeyID > 0 Then
                If oFee.LoadFromDB(m_lKeyID) = True Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oFee.ErrorMessage
                    ' On a failed load the controls stay unfilled, and the error text goes to the
                    ' response as well as to m_strErrorMsg.
                    Response.Write(oFee.ErrorMessage)
                End If
            Else
                ' New records get the current time and the value G_objService returns for
                ' parameter 101 before the query-string defaults are applied.
                oFee.MakingDate = Now()
                oFee.MakingPersonNo = G_objService.LG_GetParaStr(101)
                Call SubSetDefValue(oFee)
                Call ShowFrObj()
            End If
        Else
            '增加或者替换了新的明细，需要重新装入数据到数据集再显示
            If m_lKeyID > 0 Then
                ' The reload gives the lock checks below the stored OrderBillID and AccountID on
                ' postbacks too; for a new record nothing is loaded.
                If oFee.LoadFromDB(m_lKeyID) = True Then
                End If
            End If
        End If

        ' Both inputs that feed the amount trigger the client script OnCheckAmmount on each keyup.
        nmUnitPrice.AttEvents = "onkeyup|OnCheckAmmount()"
        nmUnit.AttEvents = "onkeyup|OnCheckAmmount()"

        mtFeeTypeNo.SelPara = "MTFeeType"

        '设置检查用键值
        m_lInputChkIdx = 46000
        Call PrvCheck()

        ' On the first load of a new record, SubSetDefValue sets neither OrderBillID nor
        ' AccountID, so these locks take effect only once a saved record is loaded.
        If oFee.OrderBillID > 0 Then
            Dim oOrderBill As New AWSvcMain.SvcOrderBill
            oOrderBill.SetService(G_objService)
            If oOrderBill.LoadFromDB(oFee.OrderBillID) = True Then
                ' A lock flag of 1 on the parent order bill makes the fee read-only; any other
                ' value leaves this check without effect.
                If oOrderBill.LockFeeFlag = 1 Then
                    '锁定表单
                    PageLockForm()
                End If
            End If
        End If

        ' A fee already linked to an account is locked whatever the order bill says.
        If oFee.AccountID > 0 Then
            '锁定表单
            PageLockForm()
        End If
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' Updates reload first, so fields not on the form, such as the parent IDs and
            ' AccountID, keep their stored values and SaveToObj overwrites only the edited ones.
            If oFee.LoadFromDB(m_lKeyID) = True Then
                Call SaveToObj()
                If oFee.SaveToDB() = True Then
                    ' The view state is marked as existing only after a successful update.
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.SysConst_VS_Exist
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oFee.ObjStatus)) & "Save Data Error!" & oFee.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oFee.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' New records take their parent links from the query string before the form values are
            ' copied in.
            Call SubSetAllID(oFee)
            Call SaveToObj()
            If oFee.SaveToDB() = True Then
            Else
                m_strErrorMsg = "Save Data Error!" & oFee.ErrorMessage
            End If
        End If
        lOK = 1
    End Sub


    Private Sub BtnNew_ServerClick(sender As Object, e As EventArgs) Handles BtnNew.ServerClick
        Dim strExPara As String

        strExPara = ""
        ' Each parent ID is added only when positive, and every part starts with an ampersand.
        If oFee.InMainID > 0 Then strExPara = strExPara & "&InMainID=" & oFee.InMainID
        If oFee.OutMainID > 0 Then strExPara = strExPara & "&OutMainID=" & oFee.OutMainID
        If oFee.OrderBillID > 0 Then strExPara = strExPara & "&OrderBillID=" & oFee.OrderBillID
        If oFee.HBillID > 0 Then strExPara = strExPara & "&HBillID=" & oFee.HBillID
        If oFee.OutPreMainID > 0 Then strExPara = strExPara & "&OutPreMainID=" & oFee.OutPreMainID
        ' The three types are always appended, so the string is never empty when the first
        ' character is cut off below.
        strExPara = strExPara & "&CDType=" & oFee.CreditDebitType
        strExPara = strExPara & "&AccType=" & oFee.AccountType
        strExPara = strExPara & "&UnitType=" & oFee.UnitType
        ' Drops the leading ampersand: with InMainID 5, CDType 1, AccType 2 and UnitType 0 the
        ' text becomes InMainID=5&CDType=1&AccType=2&UnitType=0.
        strExPara = Right(strExPara, strExPara.Length - 1)
        ' The keys passed are ones that SubSetAllID and SubSetDefValue read when a new record is
        ' set up.
        Call PageAfterSaveInit(CStr(-1), strExPara, 0)
    End Sub

    ''' <summary>
    ''' The inverse of SaveToObj; both must cover the same fields, or an edited value is lost or
    ''' shown stale.
    ''' </summary>
    Private Sub ShowFrObj()

        mtFeeObjectNo.Value = oFee.FeeObjectNo
        mtFeeTypeNo.Value = oFee.FeeTypeNo
        nmUnit.Value = oFee.Unit
        nmUnitPrice.Value = oFee.UnitPrice
        nmFeeAmount.Value = oFee.FeeAmount
        ctCreditDebitType.Value = oFee.CreditDebitType
        ctCurrencyType.Value = oFee.CurrencyType
        ctAccountType.Value = oFee.AccountType
        txtFeeNote.Value = oFee.FeeNote
        ctFeePayType.Value = oFee.FeePayType
        nmPrintAmount.Value = oFee.PrintAmount
        dtMakingDate.Value = oFee.MakingDate
        mtMakingPersonNo.Value = oFee.MakingPersonNo
        txtPrintFeeName.Value = oFee.PrintFeeName
        ctTaxAmount.Value = oFee.TaxAmount
        CtUnitType.Value = oFee.UnitType
        ctInitCurrType.Value = oFee.InitCurrType
        nmInitAmount.Value = oFee.InitAmount
        nmExchangeRate.Value = oFee.ExchangeRate
        mtDepartmentNo.Value = oFee.DepartmentNo

    End Sub

    ''' <summary>
    ''' Writes only the form-backed fields; parent IDs and AccountID stay as loaded or as
    ''' SubSetAllID set them.
    ''' </summary>
    Private Sub SaveToObj()
        oFee.ExchangeRate = nmExchangeRate.Value
        oFee.FeeObjectNo = mtFeeObjectNo.Value
        oFee.FeeTypeNo = mtFeeTypeNo.Value
        oFee.Unit = nmUnit.Value
        oFee.UnitPrice = nmUnitPrice.Value
        oFee.FeeAmount = nmFeeAmount.Value
        oFee.CreditDebitType = ctCreditDebitType.Value
        oFee.AccountType = ctAccountType.Value
        oFee.FeeNote = txtFeeNote.Value
        oFee.FeePayType = ctFeePayType.Value
        oFee.PrintAmount = nmPrintAmount.Value
        oFee.MakingDate = dtMakingDate.Value
        oFee.MakingPersonNo = mtMakingPersonNo.Value
        oFee.PrintFeeName = txtPrintFeeName.Value
        oFee.TaxAmount = ctTaxAmount.Value
        oFee.UnitType = CtUnitType.Value
        oFee.InitCurrType = ctInitCurrType.Value
        oFee.DepartmentNo = mtDepartmentNo.Value
        oFee.InitAmount = nmInitAmount.Value
        oFee.CurrencyType = ctCurrencyType.Value
    End Sub


    ''' <summary>
    ''' Copies a parent ID from the query string only when SB_MyVal gives a positive number, so
    ''' absent, zero or negative values leave the field unchanged. The parameter shadows the page
    ''' field of the same name, and the caller passes that field.
    ''' </summary>
    Private Sub SubSetAllID(oFee As AWFMSMainBase.SvcOrderFee)
        '通过传入参数设置主单主键ID
        If G_objService.SB_MyVal(Request("OrderBillID")) > 0 Then oFee.OrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        If G_objService.SB_MyVal(Request("HBillID")) > 0 Then oFee.HBillID = G_objService.SB_MyVal(Request("HBillID"))
        If G_objService.SB_MyVal(Request("ConBillID")) > 0 Then oFee.ConBillID = G_objService.SB_MyVal(Request("ConBillID"))
        If G_objService.SB_MyVal(Request("FinInterfaceID")) > 0 Then oFee.FinInterfaceID = G_objService.SB_MyVal(Request("FinInterfaceID"))
        If G_objService.SB_MyVal(Request("InMainID")) > 0 Then oFee.InMainID = G_objService.SB_MyVal(Request("InMainID"))
        If G_objService.SB_MyVal(Request("InvoiceID")) > 0 Then oFee.InvoiceID = G_objService.SB_MyVal(Request("InvoiceID"))
        If G_objService.SB_MyVal(Request("OrderProcessID")) > 0 Then oFee.OrderProcessID = G_objService.SB_MyVal(Request("OrderProcessID"))
        If G_objService.SB_MyVal(Request("OutPreMainID")) > 0 Then oFee.OutPreMainID = G_objService.SB_MyVal(Request("OutPreMainID"))
        If G_objService.SB_MyVal(Request("OutMainID")) > 0 Then oFee.OutMainID = G_objService.SB_MyVal(Request("OutMainID"))
        If G_objService.SB_MyVal(Request("TrkCarBillID")) > 0 Then oFee.TrkCarBillID = G_objService.SB_MyVal(Request("TrkCarBillID"))
        If G_objService.SB_MyVal(Request("TrkCarDetailID")) > 0 Then oFee.TrkCarDetailID = G_objService.SB_MyVal(Request("TrkCarDetailID"))
        If G_objService.SB_MyVal(Request("TruckBillID")) > 0 Then oFee.TruckBillID = G_objService.SB_MyVal(Request("TruckBillID"))
        If G_objService.SB_MyVal(Request("VoucherID")) > 0 Then oFee.VoucherID = G_objService.SB_MyVal(Request("VoucherID"))
        If G_objService.SB_MyVal(Request("FinInterfaceID")) > 0 Then oFee.FinInterfaceID = G_objService.SB_MyVal(Request("FinInterfaceID"))
        If G_objService.SB_MyVal(Request("Out1ID")) > 0 Then oFee.Out1ID = G_objService.SB_MyVal(Request("Out1ID"))
        If G_objService.SB_MyVal(Request("Out2ID")) > 0 Then oFee.Out2ID = G_objService.SB_MyVal(Request("Out2ID"))
        If G_objService.SB_MyVal(Request("Out3ID")) > 0 Then oFee.Out3ID = G_objService.SB_MyVal(Request("Out3ID"))
        If G_objService.SB_MyVal(Request("Out4ID")) > 0 Then oFee.Out4ID = G_objService.SB_MyVal(Request("Out4ID"))
        If G_objService.SB_MyVal(Request("Out5ID")) > 0 Then oFee.Out5ID = G_objService.SB_MyVal(Request("Out5ID"))

        ' Unlike in SubSetDefValue, UnitType is overwritten here only when positive.
        If G_objService.SB_MyVal(Request("UnitType")) > 0 Then oFee.UnitType = G_objService.SB_MyVal(Request("UnitType"))

    End Sub

    ''' <summary>
    ''' Seeds a new fee with its credit/debit, account and unit types from the query string, and
    ''' takes the fee object from the customer number of the parent document.
    ''' </summary>
    Private Sub SubSetDefValue(oFee As AWFMSMainBase.SvcOrderFee)
        Dim oRs As ADODB.Recordset
        Dim strSql As String

        strSql = ""

        ' Assigned without the positive check used for the IDs below.
        oFee.CreditDebitType = G_objService.SB_MyVal(Request("CDType"))
        oFee.AccountType = G_objService.SB_MyVal(Request("AccType"))
        oFee.UnitType = G_objService.SB_MyVal(Request("UnitType"))


        ' Each matching parent overwrites strSql, so the last one wins: HBillID, then OutMainID,
        ' OutPreMainID, InMainID and OrderBillID. With OrderBillID 7 and OutMainID 9 both given,
        ' the customer comes from WMSOutMain row 9.
        If G_objService.SB_MyVal(Request("OrderBillID")) > 0 Then strSql = "Select CustomerNo AS FeeObjNo From SvcOrderBill,SvcOrderCustomer Where SvcOrderBill.OrderCustomerID=SvcOrderCustomer.OrderCustomerID And SvcOrderBill.OrderBillID=" & G_objService.SB_MyVal(Request("OrderBillID"))
        If G_objService.SB_MyVal(Request("InMainID")) > 0 Then strSql = "Select InCustomerNo AS FeeObjNo From WMSInMain Where WMSInMain.InMainID=" & G_objService.SB_MyVal(Request("InMainID"))
        If G_objService.SB_MyVal(Request("OutPreMainID")) > 0 Then strSql = "Select PreOutCustomerNo AS FeeObjNo From WMSOutPreMain Where WMSOutPreMain.OutPreMainID=" & G_objService.SB_MyVal(Request("OutPreMainID"))
        If G_objService.SB_MyVal(Request("OutMainID")) > 0 Then strSql = "Select OutCustomerNo AS FeeObjNo From WMSOutMain Where WMSOutMain.OutMainID=" & G_objService.SB_MyVal(Request("OutMainID"))
        If G_objService.SB_MyVal(Request("HBillID")) > 0 Then strSql = "Select CustomerNo AS FeeObjNo From SvcHBill,SvcOrderCustomer Where SvcHBill.OrderCustomerID=SvcOrderCustomer.OrderCustomerID And SvcHBill.HBillID=" & G_objService.SB_MyVal(Request("HBillID"))

        ' With no positive parent ID, no query runs and FeeObjectNo keeps its prior value.
        If strSql.Length > 0 Then
            oRs = G_objService.DB_ExecSelectSQL(strSql, False)
            ' Only the first row is read, and an empty result leaves FeeObjectNo untouched.
            If Not oRs.EOF Then
                oFee.FeeObjectNo = G_objService.SB_MyTrim(oRs.Fields("FeeObjNo").Value)
            End If
            oRs.Close()
        End If

    End Sub

    Private Sub PrvCheck()
    End Sub
End Class

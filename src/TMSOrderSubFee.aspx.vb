Imports System.Web
Imports System.Web.UI


Imports AWSysBase.VBUserCtl_SelInterface
Imports AWSysBase.SysConst
Imports AWWebSvrCtl.CustomControls
Imports AWSvcMain
Imports ADODB

''' <summary>
''' Code-behind for an ASP.NET page that shows and edits one order fee record. Every request builds
''' a new page instance, so the fee object is reloaded from the database on every pass.
''' </summary>
Public Class TMSOrderSubFee
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' The fee being shown or edited. Page_Load fills it on every request, and BtnSave_ServerClick
    ''' loads it again before saving.
    ''' </summary>
    Dim oFee As New AWFMSMainBase.SvcOrderFee
    ''' <summary>
    ''' Set to 1 at the end of every save click, whether or not SaveToDB succeeded. Otherwise it
    ''' stays 0.
    ''' </summary>
    Public lOK As Int32 = 0
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '加载信息  
        oFee.SetService(G_objService)

        ' On the first request a positive key means an existing fee, which is loaded and copied
        ' into the controls. Otherwise a new fee is seeded with defaults and shown.
        If Not IsPostBack Then
            If m_lKeyID > 0 Then
                If oFee.LoadFromDB(m_lKeyID) = True Then
                    Call ShowFrObj()
                Else
                    ' The load error goes both to m_strErrorMsg and directly into the response,
                    ' and the controls are left unfilled.
                    m_strErrorMsg = "Load Data Error!" & oFee.ErrorMessage
                    Response.Write(oFee.ErrorMessage)
                End If
            Else
                ' A new fee starts with the current server time and the person number returned by
                ' LG_GetParaStr(101). The form can still change both, because SaveToObj reads them
                ' back from the controls.
                oFee.MakingDate = Now()
                oFee.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ' Fills in the credit/debit type, account type, unit type and fee object from the
                ' query string before ShowFrObj copies them into the controls.
                SubSetDefValue(oFee)
                Call ShowFrObj()
            End If
        Else
            ' On postback the controls keep their posted values, so ShowFrObj is not called. The
            ' reload only gives oFee its stored link IDs and AccountID for the lock checks below
            ' and for BtnNew_ServerClick.
            If m_lKeyID > 0 Then
                If oFee.LoadFromDB(m_lKeyID) = True Then
                End If
            End If
        End If

        '统一设置
        nmUnitPrice.AttEvents = "onkeyup|OnCheckAmmount()"
        ' Typing in either the unit or the unit price field calls the same client-side
        ' OnCheckAmmount function.
        nmUnit.AttEvents = "onkeyup|OnCheckAmmount()"
        mtFeeTypeNo.SelPara = "MTFeeType"
        ' m_lInputChkIdx is assigned before PrvCheck runs.
        m_lInputChkIdx = 46000 '权限控制
        PrvCheck()


        ' The form is locked when the fee's parent order bill has LockFeeFlag = 1. A fee with no
        ' order bill, or one whose bill fails to load, is not locked by this check.
        If (oFee.OrderBillID > 0) Then
            Dim oBill As New SvcOrderBill
            oBill.SetService(G_objService)
            If oBill.LoadFromDB(oFee.OrderBillID) = True Then
                If (oBill.LockFeeFlag = 1) Then
                    PageLockForm()
                End If
            End If
        End If

        ' A fee that already carries an AccountID is locked whatever state its order bill is in.
        If (oFee.AccountID > 0) Then
            PageLockForm()
        End If


    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' Editing reloads the stored fee and then overlays only the fields that SaveToObj copies.
        ' Every other property keeps its database value.
        If m_lKeyID > 0 Then
            If (oFee.LoadFromDB(m_lKeyID) = True) Then
                SaveToObj()
                If oFee.SaveToDB = True Then
                    ' Only a successful save of an existing fee records the SaveForEdit status in
                    ' ViewState.
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.SysObjStatus_SaveForEdit
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oFee.ObjStatus)) & "Save Data Error!" & oFee.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oFee.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' A new fee first gets its link IDs from the query string and then the form values.
            ' Because of that order, UnitType from the form overrides any UnitType taken from the
            ' query string.
            SubSetAllID(oFee)
            SaveToObj()
            If oFee.SaveToDB = True Then
            Else
                m_strErrorMsg = "Save Data Error!" & oFee.ErrorMessage
            End If
        End If

        lOK = 1
    End Sub

    ''' <summary>
    ''' Opens a blank fee that carries the same parent links as the current one.
    ''' </summary>
    Private Sub BtnNew_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNew.ServerClick
        Dim strPara As String = ""
        ' Each link ID is added only when it is positive, and each piece starts with "&".
        If (oFee.InMainID > 0) Then strPara &= ("&InMainID=" & oFee.InMainID)
        If (oFee.OutMainID > 0) Then strPara &= ("&OutMainID=" & oFee.OutMainID)
        If (oFee.OrderBillID > 0) Then strPara &= ("&OrderBillID=" & oFee.OrderBillID)
        If (oFee.HBillID > 0) Then strPara &= ("&HBillID=" & oFee.HBillID)
        If (oFee.OutPreMainID > 0) Then strPara &= ("&OutPreMainID=" & oFee.OutPreMainID)

        ' These three values are always added, even when zero, so SubSetDefValue on the new page
        ' can use them as defaults.
        strPara &= ("&CDType=" & oFee.CreditDebitType)
        strPara &= ("&AccType=" & oFee.AccountType)
        strPara &= ("&UnitType=" & oFee.UnitType)

        ' Drops the leading "&". For example, InMainID=5, CDType=1, AccType=2 and UnitType=0 give
        ' "InMainID=5&CDType=1&AccType=2&UnitType=0". Because the three pieces above are always
        ' present, the string is never empty here.
        strPara = Right(strPara, strPara.Length - 1)
        Call PageAfterSaveInit(-1, strPara, 0)
    End Sub

    ''' <summary>
    ''' Copies the same 20 fee fields into the controls that SaveToObj reads back, so a load
    ''' followed by a save round-trips them.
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

        '显示初始化的字段
        ctInitCurrType.Value = oFee.InitCurrType
        nmInitAmount.Value = oFee.InitAmount
        nmExchangeRate.Value = oFee.ExchangeRate

        mtDepartmentNo.Value = oFee.DepartmentNo
    End Sub

    ''' <summary>
    ''' The reverse of ShowFrObj. It writes the control values onto oFee and leaves the link IDs and
    ''' AccountID untouched.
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

        '显示初始化的字段
        oFee.InitCurrType = ctInitCurrType.Value
        oFee.DepartmentNo = mtDepartmentNo.Value

        oFee.InitAmount = nmInitAmount.Value
        oFee.CurrencyType = ctCurrencyType.Value

    End Sub

    ''' <summary>
    ''' Copies each link ID from the query string only when SB_MyVal returns a positive value. A
    ''' missing or non-positive parameter leaves that property as it was.
    ''' </summary>
    Private Sub SubSetAllID(ByVal oFee As AWFMSMainBase.SvcOrderFee)
        If (G_objService.SB_MyVal(Request("OrderBillID"))) > 0 Then oFee.OrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        If (G_objService.SB_MyVal(Request("HBillID"))) > 0 Then oFee.HBillID = G_objService.SB_MyVal(Request("HBillID"))
        If (G_objService.SB_MyVal(Request("ConBillID"))) > 0 Then oFee.ConBillID = G_objService.SB_MyVal(Request("ConBillID"))
        If (G_objService.SB_MyVal(Request("FinInterfaceID"))) > 0 Then oFee.FinInterfaceID = G_objService.SB_MyVal(Request("FinInterfaceID"))
        If (G_objService.SB_MyVal(Request("InMainID"))) > 0 Then oFee.InMainID = G_objService.SB_MyVal(Request("InMainID"))
        If (G_objService.SB_MyVal(Request("InvoiceID"))) > 0 Then oFee.InvoiceID = G_objService.SB_MyVal(Request("InvoiceID"))
        If (G_objService.SB_MyVal(Request("OrderProcessID"))) > 0 Then oFee.OrderProcessID = G_objService.SB_MyVal(Request("OrderProcessID"))
        If (G_objService.SB_MyVal(Request("OutPreMainID"))) > 0 Then oFee.OutPreMainID = G_objService.SB_MyVal(Request("OutPreMainID"))
        If (G_objService.SB_MyVal(Request("OutMainID"))) > 0 Then oFee.OutMainID = G_objService.SB_MyVal(Request("OutMainID"))
        If (G_objService.SB_MyVal(Request("TrkCarBillID"))) > 0 Then oFee.TrkCarBillID = G_objService.SB_MyVal(Request("TrkCarBillID"))
        If (G_objService.SB_MyVal(Request("TrkCarDetailID"))) > 0 Then oFee.TrkCarDetailID = G_objService.SB_MyVal(Request("TrkCarDetailID"))
        If (G_objService.SB_MyVal(Request("TruckBillID"))) > 0 Then oFee.TruckBillID = G_objService.SB_MyVal(Request("TruckBillID"))
        If (G_objService.SB_MyVal(Request("VoucherID"))) > 0 Then oFee.VoucherID = G_objService.SB_MyVal(Request("VoucherID"))
        If (G_objService.SB_MyVal(Request("FinInterfaceID"))) > 0 Then oFee.FinInterfaceID = G_objService.SB_MyVal(Request("FinInterfaceID"))
        If (G_objService.SB_MyVal(Request("Out1ID"))) > 0 Then oFee.Out1ID = G_objService.SB_MyVal(Request("Out1ID"))
        If (G_objService.SB_MyVal(Request("Out2ID"))) > 0 Then oFee.Out2ID = G_objService.SB_MyVal(Request("Out2ID"))
        If (G_objService.SB_MyVal(Request("Out3ID"))) > 0 Then oFee.Out3ID = G_objService.SB_MyVal(Request("Out3ID"))
        If (G_objService.SB_MyVal(Request("Out4ID"))) > 0 Then oFee.Out4ID = G_objService.SB_MyVal(Request("Out4ID"))
        If (G_objService.SB_MyVal(Request("Out5ID"))) > 0 Then oFee.Out5ID = G_objService.SB_MyVal(Request("Out5ID"))
        If (G_objService.SB_MyVal(Request("UnitType"))) > 0 Then oFee.UnitType = G_objService.SB_MyVal(Request("UnitType"))


    End Sub

    ' 费用新增按专票和普票按客户默认值
    Private Sub SubSetDefValue(ByVal oFee As AWFMSMainBase.SvcOrderFee)
        Dim rsTemp As Recordset
        Dim strSQL As String = ""

        ' These three defaults are taken as given, with no positive check, unlike the link IDs in
        ' SubSetAllID.
        oFee.CreditDebitType = G_objService.SB_MyVal(Request("CDType"))
        oFee.AccountType = G_objService.SB_MyVal(Request("AccType"))
        oFee.UnitType = G_objService.SB_MyVal(Request("UnitType"))

        ' Each later match overwrites strSQL, so HBillID wins over OutMainID, then OutPreMainID,
        ' then InMainID, then OrderBillID. For example, OrderBillID=7 together with HBillID=3 runs
        ' the SvcHBill query.
        If G_objService.SB_MyVal(Request("OrderBillID")) > 0 Then strSQL = "Select CustomerNo AS FeeObjNo From SvcOrderBill,SvcOrderCustomer Where SvcOrderBill.OrderCustomerID=SvcOrderCustomer.OrderCustomerID And SvcOrderBill.OrderBillID=" & G_objService.SB_MyVal(Request("OrderBillID"))
        If G_objService.SB_MyVal(Request("InMainID")) > 0 Then strSQL = "Select InCustomerNo AS FeeObjNo From WMSInMain Where WMSInMain.InMainID=" & G_objService.SB_MyVal(Request("InMainID"))
        If G_objService.SB_MyVal(Request("OutPreMainID")) > 0 Then strSQL = "Select PreOutCustomerNo AS FeeObjNo From WMSOutPreMain Where WMSOutPreMain.OutPreMainID=" & G_objService.SB_MyVal(Request("OutPreMainID"))
        If G_objService.SB_MyVal(Request("OutMainID")) > 0 Then strSQL = "Select OutCustomerNo AS FeeObjNo From WMSOutMain Where WMSOutMain.OutMainID=" & G_objService.SB_MyVal(Request("OutMainID"))
        If G_objService.SB_MyVal(Request("HBillID")) > 0 Then strSQL = "Select CustomerNo AS FeeObjNo From SvcHBill,SvcOrderCustomer Where SvcHBill.OrderCustomerID=SvcOrderCustomer.OrderCustomerID And SvcHBill.HBillID=" & G_objService.SB_MyVal(Request("HBillID"))

        ' When no source ID is present, no query runs and FeeObjectNo is left unchanged.
        If (strSQL.Length > 0) Then
            rsTemp = G_objService.DB_ExecSelectSQL(strSQL, False)
            ' Only the first row is used, and its FeeObjNo is trimmed with SB_MyTrim. When there
            ' are no rows, FeeObjectNo stays as it was.
            If (rsTemp.EOF = False) Then
                oFee.FeeObjectNo = G_objService.SB_MyTrim(rsTemp.Fields("FeeObjNo").Value)
            End If
        End If

    End Sub

    '权限检查
    Private Sub PrvCheck()

    End Sub

End Class

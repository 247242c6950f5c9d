Imports Tatium.AWSysBase
Imports Tatium.AWFinMain

Public Class SvcInvoiceinfo
    Inherits AWWebSvrCtl.SysPageBase

#Region " 声明  "

    Public oInvo As New SvcInvoice
    Public oHBL As New AWFMSMain.SvcCBPartBill
    ''' <summary>
    ''' Set from the query string on every request, postbacks included, so the save handler works on
    ''' the same bill, credit/debit type and fee list that the page was opened with.
    ''' </summary>
    Public lHBLID As Int32
    Public strFeeIDs As String
    Public lCDType As Int32
    '判定是否加载成功
    Public lOK As Int32 = -1
    Public strName As String = ""
#End Region

    Public Sub New()
        ' Load is attached by hand here; also adding Handles Me.Load would run Page_Load twice per
        ' request.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>
    ''' Opened for fees (FeeIDs: SvcOrderFee keys) of a house bill (HBLID) and a credit/debit type:
    ''' the bill's customer, else the fees' own, is the invoice's customer.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lHBLID = G_objService.SB_MyVal(Request("HBLID"))
        lCDType = G_objService.SB_MyVal(Request("CreditDebitType"))
        strFeeIDs = SvcInvoice.IDList(Request("FeeIDs"))
        If Not Page.IsPostBack Then
            ' An empty fee list only sets the message and lOK to 0. Loading still goes on, and the
            ' customer then stays empty unless the bill supplies one.
            If strFeeIDs = "" Then
                m_strErrorMsg = "请先选择费用！"
                lOK = 0
            End If
            Dim strObjNo As String = ""
            oHBL.SetService(G_objService)
            ' The bill's customer takes priority, and it is tried only for a bill ID above zero
            ' that loads.
            If lHBLID > 0 AndAlso oHBL.LoadFromDB(lHBLID) Then strObjNo = oHBL.Obj_Customer.CustomerNo
            If strObjNo = "" AndAlso strFeeIDs <> "" Then
                ' When several fees are chosen, the account of the lowest OrderFeeID supplies the
                ' object number, because of the ordering and the use of Rows(0).
                Dim dtFee As DataTable = G_objService.DB_ExecSelectSQLTable("Select SvcAccount.FeeObjectNo From SvcOrderFee Inner Join SvcAccount On SvcOrderFee.AccountID=SvcAccount.AccountID Where SvcOrderFee.OrderFeeID In (" & strFeeIDs & ") Order By SvcOrderFee.OrderFeeID", False)
                If dtFee.Rows.Count > 0 Then strObjNo = G_objService.SB_MyTrim(dtFee.Rows(0)("FeeObjectNo"))
            End If
            ' The same number fills both the account-object and over-object pickers.
            mtAccountObjectNo.Value = strObjNo
            mtoverobject.Value = strObjNo
            oInvo.SetService(G_objService)
            strName = oInvo.GetMTObjectName(strObjNo)
            txtobjectname.Value = strName
            ' Limits the rule picker to the chosen object. Single quotes are doubled so that the
            ' number stays inside the SQL string literal.
            mtInvoRullNo.AttSQL = " And ObjectNo='" & Replace(strObjNo, "'", "''") & "'"
            mtKPDepartmentNo.Value = G_objService.LG_GetParaStr(100)
            ctFeeName.Value = 4
            ctInvoiceType.Value = 1
            nmUSDExchangeRate.Value = 1
        End If
        ' Set outside the postback check, so these picker settings are applied on every request.
        ctTaxRate.AttEvents = "onchange|onChangeTax()"
        mtAccountObjectNo.SelPara = "AccountObjectNo"
        mtoverobject.SelPara = "overobject"
    End Sub

    ''' <summary>Makes the invoice of the fees on the house bill, as the statement pages do for a statement.</summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oInvo.SetService(G_objService)
        ' The fees are checked before anything is written. On failure nothing is saved and the
        ' check's own message is shown.
        If oInvo.ChkFeeToInvo(strFeeIDs, ctInvoiceType.Value, ctCurrencyType.Value, nmUSDExchangeRate.Value) = False Then
            m_strErrorMsg = oInvo.ErrorMessage
            lOK = 0
            Exit Sub
        End If
        ' ClearData resets the object before FlowNo assigns a new code and the form values are
        ' copied in.
        oInvo.ClearData()
        oInvo.InvoiceCode = oInvo.FlowNo()
        oInvo.HBillID = lHBLID
        oInvo.InnerType = 1
        oInvo.CreditDebitType = lCDType
        oInvo.TaxRate = ctTaxRate.Value
        oInvo.InvoiceType = ctInvoiceType.Value
        oInvo.AccountObjectNo = mtAccountObjectNo.Value
        oInvo.OverObject = mtoverobject.Value
        oInvo.USDExchangeRate = nmUSDExchangeRate.Value
        oInvo.InvoiceNote = txtInvoiceNote.Value
        ' A name typed in the form is kept. A blank one is looked up from the over-object, not the
        ' account object.
        oInvo.ObjectName = If(txtobjectname.Value <> "", txtobjectname.Value, oInvo.GetMTObjectName(oInvo.OverObject))
        oInvo.CurrencyType = ctCurrencyType.Value
        oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
        oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
        oInvo.MakingDate = Now()
        oInvo.LatestDate = Now()
        oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
        oInvo.KPDepartmentNo = mtKPDepartmentNo.Value
        ' MakInvoiceNew needs the InvoiceID set by the save, so AndAlso skips linking the fees
        ' when SaveToDB fails.
        If oInvo.SaveToDB() AndAlso oInvo.MakInvoiceNew(strFeeIDs, oInvo.InvoiceID, lCDType) Then
            ' Runs only when both the save and the link succeed, and its result is not checked.
            oInvo.ChangeAppFlag(oInvo.InvoiceID, 1)
            lOK = 1
            m_strErrorMsg = "生成成功！发票流水号为(" & oInvo.InvoiceCode & ")"
        Else
            m_strErrorMsg = oInvo.ErrorMessage
            lOK = 0
        End If
    End Sub

End Class

' Builds and edits accounting voucher rows for one invoice whose ID arrives as the MainKey request
' value. On the first load of the page, any undeleted voucher rows for that invoice are
' soft-deleted. InsertInvoiceVoucher then regenerates them: it reads the invoice's fee lines,
' takes one code from GetFlowNo and has InsertInvoiceVoucherDetail save three detail rows per fee
' line. After that, ShowFrObj copies the first undeleted row into the form. On postback nothing is
' regenerated; the save button runs DoSave, which writes the form values back to every undeleted
' row of the invoice. lMainKey is reread from the request on every load, so the save targets the
' invoice the page was opened with.
Option Strict Off
Option Explicit On

Public Class BMSBillVoucherRec
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Invoice ID parsed from the MainKey request value on every load, before any click handler
    ''' runs; only a value above zero triggers voucher generation.
    ''' </summary>
    Public lMainKey As Integer
    ''' <summary>
    ''' Voucher code of the first undeleted row, filled by ShowFrObj.
    ''' </summary>
    Public strVouchercode As String

    ''' <summary>
    ''' String parameter 101 from G_objService, recorded as DeletePersonNo when old voucher rows are
    ''' soft-deleted.
    ''' </summary>
    Public Name As String = ""


#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求该方法调用
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        Name = G_objService.LG_GetParaStr(101)
        If IsPostBack = False Then
            If lMainKey > 0 Then
                ' Existing rows are never removed: they get DeleteFlag=1 with the deletion time
                ' and user, and every later query filters on DeleteFlag=0. Both branches end in a
                ' fresh InsertInvoiceVoucher, so each first load rebuilds the voucher and replaces
                ' rows earlier saved by DoSave.
                Dim sqlStr As String = "select * from FinInvoiceVoucherTB where DeleteFlag=0 and InvoiceID =" & lMainKey & ""
                Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(sqlStr, False)
                If dt.Rows.Count = 0 Then
                    InsertInvoiceVoucher(lMainKey)
                Else
                    G_objService.DB_ExecUpdateSQL("update FinInvoiceVoucherTB set DeleteFlag=1,DeleteDate='" & Now() & "',DeletePersonNo='" & Replace(Name, "'", "''") & "' where InvoiceID=" & lMainKey, False)
                    InsertInvoiceVoucher(lMainKey)
                End If
                ' ShowFrObj runs after the insert so the form shows the newly generated rows.
                ShowFrObj()

            End If
        End If
        ' These two tab settings run on postbacks as well as on the first load.
        Me.CtlTabExt1.FormPageIndex = 9000000
        CtlTabExt1.TabPara(0) = m_lKeyID
    End Sub

    ''' <summary>
    ''' Returns without inserting anything when the invoice cannot be loaded. Otherwise every detail
    ''' row shares one voucher code, and VoucherFlag is set even when the invoice has no fee lines.
    ''' </summary>
    Function InsertInvoiceVoucher(ByVal linvoice As Integer) As Boolean
        Dim objInvoice As New Tatium.AWFinMain.SvcInvoice
        objInvoice.SetService(G_objService)
        If objInvoice.LoadFromDB(linvoice) Then
            ' AmountTax is the rounded gross fee. With divisor d = TaxAmount/1000 cast to float,
            ' TotalAmount = FeeAmount/d and TotalTax = FeeAmount - FeeAmount/d, so the two add
            ' back to the gross up to rounding; d = 1.13 and FeeAmount 113 give TotalAmount 100
            ' and TotalTax 13. A TaxAmount of zero or less gives no tax and the full fee as
            ' TotalAmount.
            Dim sqlstr As String = "Select SvcInvoiceFee.InvoiceFeeID,SvcInvoiceFee.InvoiceID,SvcInvoiceFee.PrintFeeName,SvcInvoiceFee.UnitPrice,SvcInvoiceFee.Unit,InvFeeMKPsn.EmployeeNameC,"
            sqlstr += "SvcInvoiceFee.UnitTypeName,round(FeeAmount,2) AmountTax,round((Case When SvcInvoiceFee.TaxAmount>0 Then FeeAmount*(1-1/CAST(SvcInvoiceFee.TaxAmount/1000 As FLOAT)) Else 0 End),2) TotalTax,"
            sqlstr += "round((Case When SvcInvoiceFee.TaxAmount>0 Then FeeAmount/CAST(SvcInvoiceFee.TaxAmount/1000 As FLOAT) Else SvcInvoiceFee. FeeAmount End),2) TotalAmount,SvcInvoiceFee.TaxAmount,SvcInvoiceFee.LatestDate"
            sqlstr &= " From SvcInvoiceFee left Join MTEmployee As InvFeeMKPsn On SvcInvoiceFee.MakingPersonNo = InvFeeMKPsn.EmployeeNo Where SvcInvoiceFee.InvoiceID = " & linvoice
            Dim dtsvcfee As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr, False)
            ' The code is taken once, before the loops, so all three rows of every fee line carry
            ' it.
            Dim vouchercode As String = GetFlowNo()
            ' Fee row i with j = 1, 2, 3 yields detail IDs 3i+1 to 3i+3;
            ' InsertInvoiceVoucherDetail fills each row according to its line number.
            For i = 0 To dtsvcfee.Rows.Count - 1
                For j = 1 To 3
                    InsertInvoiceVoucherDetail(vouchercode, j, objInvoice, dtsvcfee, i)
                Next
            Next
            G_objService.DB_ExecUpdateSQL("update SvcInvoice set VoucherFlag=1 where InvoiceID=" & linvoice, False)
        End If
    End Function

    ''' <summary>
    ''' Builds and saves one FinInvoiceVoucherTB row for fee row i of dt, with lineID choosing which
    ''' of the three lines it is. The currency, customer and fee-type lookups run on each call, so
    ''' three times per fee line.
    ''' </summary>
    Private Function InsertInvoiceVoucherDetail(ByVal vouchercode As String, ByVal lineID As Integer, ByVal oInvo As Tatium.AWFinMain.SvcInvoice, ByVal dt As DataTable, ByVal i As Integer) As Boolean
        Dim oFinInvoiceVoucher As New Tatium.AWFinMain.FinInvoiceVoucherTB
        oFinInvoiceVoucher.SetService(G_objService)
        Dim strinvoicecode As String = oInvo.InvoiceCode
        oFinInvoiceVoucher.InvoiceID = oInvo.InvoiceID
        oFinInvoiceVoucher.VoucherCode = vouchercode
        ' Rows 1, 2, 3 for fee row 0, then 4, 5, 6 for fee row 1, and so on, unique within the
        ' voucher.
        oFinInvoiceVoucher.VoucherDetailID = lineID + 3 * i
        oFinInvoiceVoucher.VoucherDate = oInvo.InvoiceDate.ToString("yyyyMMdd")
        oFinInvoiceVoucher.VoucherType = "DR"
        oFinInvoiceVoucher.CompanyCode = "3450"
        oFinInvoiceVoucher.PostingDate = oInvo.InvoiceDate.ToString("yyyyMMdd")
        oFinInvoiceVoucher.PostingMonth = Month(oInvo.InvoiceDate)
        ' Currency text is column Language0 of the SysConst entry with ConvertIdx 61 whose
        ' ConstValue is the invoice's CurrencyType; with no match Currency is not assigned here.
        Dim currencyselect As String = "select * from SysConst where ConvertIdx = 61 and ConstValue=" & oInvo.CurrencyType & ""
        Dim rsCurrency As ADODB.Recordset = G_objService.DB_ExecSelectSQL(currencyselect, False)
        If rsCurrency.EOF = False Then
            oFinInvoiceVoucher.Currency = G_objService.SB_MyTrim(rsCurrency.Fields("Language0").Value())
        End If
        Dim crmcustomercode As String = ""
        ' Customer code is StandarCode of the first CRMBase row whose CRMBaseNameC equals the
        ' invoice's ObjectName, cut at the first slash, so 1234/AB gives 1234. With no match it
        ' stays empty.
        Dim strselectinvo As String = "select StandarCode from CRMBase where CRMBaseNameC= '" & Replace(oInvo.ObjectName, "'", "''") & "'"
        Dim rscrmbase As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strselectinvo, False)
        If rscrmbase.EOF = False Then
            Dim tstandcode As String = G_objService.SB_MyTrim(rscrmbase.Fields("StandarCode").Value)
            If tstandcode.Contains("/") Then
                crmcustomercode = tstandcode.Split("/")(0)
            Else
                crmcustomercode = tstandcode
            End If
        End If
        Dim subject As String = ""
        Dim strsubject As String = G_objService.SB_MyTrim(dt.Rows(i).Item("PrintFeeName"))
        ' The greedy .* makes the group start at the last asterisk, and TrimStart then drops it:
        ' A*B*C gives *C, then C. A fee name with no asterisk leaves subject empty.
        Dim pattern As String = ".*(\*.*)$"
        Dim strMatch As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strsubject, pattern)
        If strMatch.Success() Then
            subject = strMatch.Groups(1).Value()
            subject = subject.TrimStart("*")
        End If
        Dim strsaleCode As String = ""
        Dim strsaleProduct As String = ""
        Dim strbuyCode As String = ""
        Dim strbuyProduct As String = ""
        ' Fee type is matched on both the full fee name and the fee line's TaxAmount, taking the
        ' first valid row; without a match the sale code and product stay empty.
        Dim fee As String = "select * from MTFeeType where ValidFlag=1 and OPSubjectCode ='" & Replace(G_objService.SB_MyTrim(dt.Rows(i).Item("PrintFeeName")), "'", "''") & "' and TaxAmount=" & G_objService.SB_MyVal(dt.Rows(i).Item("TaxAmount")) & ""
        Dim rsfee As ADODB.Recordset = G_objService.DB_ExecSelectSQL(fee, False)
        If rsfee.EOF = False Then
            strsaleCode = G_objService.SB_MyTrim(rsfee.Fields("saleCode").Value())
            strsaleProduct = G_objService.SB_MyTrim(rsfee.Fields("saleProduct").Value())
            strbuyCode = G_objService.SB_MyTrim(rsfee.Fields("buyCode").Value())
            strbuyProduct = G_objService.SB_MyTrim(rsfee.Fields("buyProduct").Value())
        End If
        oFinInvoiceVoucher.ExchangeRate = 0.0
        oFinInvoiceVoucher.Reference = oInvo.AnnexNum
        ' VoucherName and VoucherDetailName are built the same way from the fee line's employee
        ' name, the subject and the invoice's ObjectName.
        oFinInvoiceVoucher.VoucherName = G_objService.SB_MyTrim(dt.Rows(i).Item("EmployeeNameC")) & "销售" & subject & "给" & oInvo.ObjectName
        If lineID = 1 Then
            If strinvoicecode.Contains("HC") Then
                oFinInvoiceVoucher.SAPCode = "11"
                oFinInvoiceVoucher.VoucherAmount = G_objService.SB_MyVal(dt.Rows(i).Item("AmountTax"))
            Else
                oFinInvoiceVoucher.SAPCode = "01"
                oFinInvoiceVoucher.VoucherAmount = G_objService.SB_MyVal(dt.Rows(i).Item("AmountTax"))
            End If
            oFinInvoiceVoucher.SAPNumber = crmcustomercode
            oFinInvoiceVoucher.Identification = "D"
            oFinInvoiceVoucher.Assignment = If(oInvo.AccountCode.Length >= 18, oInvo.AccountCode.Substring(2), oInvo.AccountCode)
            oFinInvoiceVoucher.QuantityUnit = ""
            oFinInvoiceVoucher.Product = ""
        ElseIf lineID = 2 Then
            If strinvoicecode.Contains("HC") Then
                oFinInvoiceVoucher.SAPCode = "40"
                oFinInvoiceVoucher.VoucherAmount = G_objService.SB_MyVal(dt.Rows(i).Item("TotalTax")) * -1
            Else
                oFinInvoiceVoucher.SAPCode = "50"
                oFinInvoiceVoucher.VoucherAmount = G_objService.SB_MyVal(dt.Rows(i).Item("TotalTax")) * -1
            End If
            ' The tax line posts to the fee type's saleCode, which is empty when no fee type
            ' matched.
            oFinInvoiceVoucher.SAPNumber = strsaleCode
            oFinInvoiceVoucher.Identification = ""
            oFinInvoiceVoucher.Assignment = If(oInvo.AccountCode.Length >= 18, oInvo.AccountCode.Substring(2), oInvo.AccountCode)
            oFinInvoiceVoucher.QuantityUnit = ""
            oFinInvoiceVoucher.Product = ""
        Else
            If strinvoicecode.Contains("HC") Then
                oFinInvoiceVoucher.SAPCode = "40"
                oFinInvoiceVoucher.VoucherAmount = G_objService.SB_MyVal(dt.Rows(i).Item("TotalAmount")) * -1
            Else
                oFinInvoiceVoucher.SAPCode = "50"
                oFinInvoiceVoucher.VoucherAmount = G_objService.SB_MyVal(dt.Rows(i).Item("TotalAmount")) * -1
            End If
            ' A customer code of exactly four characters picks the first constant; every other
            ' length, empty included, picks the second.
            oFinInvoiceVoucher.SAPNumber = If(crmcustomercode.Length = 4, "6001010000", "6001020000")
            oFinInvoiceVoucher.Identification = ""
            oFinInvoiceVoucher.Assignment = subject
            ' Quantity is read from the fee line's Unit column, with QuantityUnit fixed to TO and
            ' the fee type's saleProduct as Product.
            oFinInvoiceVoucher.Quantity = G_objService.SB_MyVal(dt.Rows(i).Item("Unit"))
            oFinInvoiceVoucher.QuantityUnit = "TO"
            oFinInvoiceVoucher.Product = strsaleProduct
        End If
        oFinInvoiceVoucher.SpecialLedger = ""
        oFinInvoiceVoucher.AlternativeUnifiedSubject = ""

        oFinInvoiceVoucher.VoucherDetailName = G_objService.SB_MyTrim(dt.Rows(i).Item("EmployeeNameC")) & "销售" & subject & "给" & oInvo.ObjectName
        oFinInvoiceVoucher.IssueDate = ""
        oFinInvoiceVoucher.DueDate = ""
        oFinInvoiceVoucher.Drawer = ""
        oFinInvoiceVoucher.Payee = ""
        oFinInvoiceVoucher.PayLocation = ""
        oFinInvoiceVoucher.BankLocation = ""
        oFinInvoiceVoucher.ReasonCode = ""
        ' Same HC check as above, so NegativePosting is X on all three lines of such an invoice.
        If strinvoicecode.Contains("HC") Then
            oFinInvoiceVoucher.NegativePosting = "X"
        Else
            oFinInvoiceVoucher.NegativePosting = ""
        End If


        oFinInvoiceVoucher.PaymentTerms = ""
        oFinInvoiceVoucher.TaxCode = ""
        oFinInvoiceVoucher.CostCenter = ""
        oFinInvoiceVoucher.WBSelement = ""
        oFinInvoiceVoucher.ProfitCenter = ""
        ' Among the fields from here on, only TradePartnerCode, CustomerCode and the making and
        ' delete fields carry values; the rest are empty strings.
        oFinInvoiceVoucher.TradePartnerCode = "3010"
        oFinInvoiceVoucher.CustomerCode = crmcustomercode
        oFinInvoiceVoucher.SupplierCode = ""
        oFinInvoiceVoucher.OrderItem = ""
        oFinInvoiceVoucher.BusinessScope = ""
        oFinInvoiceVoucher.Mateial = ""
        oFinInvoiceVoucher.Factory = ""
        oFinInvoiceVoucher.SalesArea = ""
        oFinInvoiceVoucher.ReferenceCodeOne = ""
        oFinInvoiceVoucher.ReferenceCodeTwo = ""
        oFinInvoiceVoucher.ReferenceCodeThree = ""
        oFinInvoiceVoucher.PaymentNature = ""
        oFinInvoiceVoucher.AssistAccounting = ""
        oFinInvoiceVoucher.GovernmentSubsidies = ""
        oFinInvoiceVoucher.TransactionType = ""
        ' New rows start with status 0 and DeleteFlag 0; DoSave sets status to 1. 1900-01-01 is
        ' the DeleteDate given to rows that are not deleted.
        oFinInvoiceVoucher.status = 0
        oFinInvoiceVoucher.MakingDate = Now()
        ' Same parameter 101 that Page_Load stores in Name.
        oFinInvoiceVoucher.MakingPersonNo = G_objService.LG_GetParaStr(101)
        oFinInvoiceVoucher.DeleteFlag = 0
        oFinInvoiceVoucher.DeleteDate = Convert.ToDateTime("1900-01-01")
        oFinInvoiceVoucher.DeletePersonNo = ""
        oFinInvoiceVoucher.SaveToDB()
    End Function

    ''' <summary>
    ''' Page_Load has already set lMainKey from the request when this handler runs.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub


    ''' <summary>
    ''' Builds one UPDATE from the form fields, doubling single quotes in each text value and
    ''' passing PostingMonth through SB_MyVal as a number. VoucherName and Identification are shown
    ''' by ShowFrObj but not written back. The outcome is reported only as a browser alert.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strSql As String
        strSql = "Update FinInvoiceVoucherTB Set "
        strSql += "VoucherCode='" & Replace(txtVoucherCode.Value, "'", "''") & "',"
        strSql += "VoucherDate='" & Replace(dtVoucherDate.Value, "'", "''") & "',"
        strSql += "VoucherType='" & Replace(txtVoucherType.Value, "'", "''") & "',"
        strSql += "CompanyCode='" & Replace(txtCompanyCode.Value, "'", "''") & "',"
        strSql += "PostingDate='" & Replace(dtPostingDate.Value, "'", "''") & "',"
        strSql += "PostingMonth=" & G_objService.SB_MyVal(txtPostingMonth.Value) & ","
        strSql += "Reference='" & Replace(txtReference.Value, "'", "''") & "',"
        strSql += "SpecialLedger='" & Replace(txtSpecialLedger.Value, "'", "''") & "',"
        strSql += "AlternativeUnifiedSubject='" & Replace(txtAlternativeUnifiedSubject.Value, "'", "''") & "',"
        strSql += "IssueDate='" & Replace(dtIssueDate.Value, "'", "''") & "',"
        strSql += "DueDate='" & Replace(dtDueDate.Value, "'", "''") & "',"
        strSql += "Drawer='" & Replace(txtDrawer.Value, "'", "''") & "',"
        strSql += "Payee='" & Replace(txtPayee.Value, "'", "''") & "',"
        strSql += "PayLocation='" & Replace(txtPayLocation.Value, "'", "''") & "',"
        strSql += "BankLocation='" & Replace(txtBankLocation.Value, "'", "''") & "',"
        strSql += "ReasonCode='" & Replace(txtReasonCode.Value, "'", "''") & "',"
        strSql += "NegativePosting='" & Replace(txtNegativePosting.Value, "'", "''") & "',"
        strSql += "PaymentTerms='" & Replace(txtPaymentTerms.Value, "'", "''") & "',"
        strSql += "TaxCode='" & Replace(txtTaxCode.Value, "'", "''") & "',"
        strSql += "CostCenter='" & Replace(txtCostCenter.Value, "'", "''") & "',"
        strSql += "WBSelement='" & Replace(txtWBSelement.Value, "'", "''") & "',"
        strSql += "ProfitCenter='" & Replace(txtProfitCenter.Value, "'", "''") & "',"
        strSql += "TradePartnerCode='" & Replace(txtTradePartnerCode.Value, "'", "''") & "',"
        strSql += "CustomerCode='" & Replace(txtCustomerCode.Value, "'", "''") & "',"
        strSql += "SupplierCode='" & Replace(txtSupplierCode.Value, "'", "''") & "',"
        strSql += "OrderItem='" & Replace(txtOrderItem.Value, "'", "''") & "',"
        strSql += "BusinessScope='" & Replace(txtBusinessScope.Value, "'", "''") & "',"
        strSql += "Mateial='" & Replace(txtMateial.Value, "'", "''") & "',"
        strSql += "Factory='" & Replace(txtFactory.Value, "'", "''") & "',"
        strSql += "SalesArea='" & Replace(txtSalesArea.Value, "'", "''") & "',"
        strSql += "ReferenceCodeOne='" & Replace(txtReferenceCodeOne.Value, "'", "''") & "',"
        strSql += "ReferenceCodeTwo='" & Replace(txtReferenceCodeTwo.Value, "'", "''") & "',"
        strSql += "ReferenceCodeThree='" & Replace(txtReferenceCodeThree.Value, "'", "''") & "',"
        strSql += "PaymentNature='" & Replace(txtPaymentNature.Value, "'", "''") & "',"
        strSql += "AssistAccounting='" & Replace(txtAssistAccounting.Value, "'", "''") & "',"
        strSql += "GovernmentSubsidies='" & Replace(txtGovernmentSubsidies.Value, "'", "''") & "',"
        strSql += "TransactionType='" & Replace(txtTransactionType.Value, "'", "''") & "',"
        strSql += "status=1"
        ' The same values are written to every undeleted row with this InvoiceID, whatever its
        ' line number. status=1 marks the rows as edited by hand.
        strSql += " Where DeleteFlag=0 and InvoiceID=" & lMainKey
        If G_objService.DB_ExecUpdateSQL(strSql, False) Then
            Response.Write("<script>alert('保存成功!');</script>")
        Else
            Response.Write("<script>alert('保存失败!');</script>")
        End If

    End Function

    Private Sub ShowFrObj()
        ' The form is filled from the first returned undeleted row only.
        Dim sqlStr As String = "select * from FinInvoiceVoucherTB where DeleteFlag=0 and InvoiceID =" & lMainKey & ""
        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(sqlStr, False)
        ' With no undeleted rows nothing is filled and strVouchercode keeps its previous value.
        If dt.Rows.Count > 0 Then
            Me.strVouchercode = G_objService.SB_MyTrim(dt.Rows(0)("VoucherCode"))
            txtVoucherCode.Value = G_objService.SB_MyTrim(dt.Rows(0)("VoucherCode"))
            dtVoucherDate.Value = G_objService.SB_MyTrim(dt.Rows(0)("VoucherDate"))
            txtVoucherType.Value = G_objService.SB_MyTrim(dt.Rows(0)("VoucherType"))
            txtCompanyCode.Value = G_objService.SB_MyTrim(dt.Rows(0)("CompanyCode"))
            txtVoucherName.Value = G_objService.SB_MyTrim(dt.Rows(0)("VoucherName"))
            dtPostingDate.Value = G_objService.SB_MyTrim(dt.Rows(0)("PostingDate"))
            ' PostingMonth goes through SB_MyVal, every other field through SB_MyTrim.
            txtPostingMonth.Value = G_objService.SB_MyVal(dt.Rows(0)("PostingMonth"))
            txtReference.Value = G_objService.SB_MyTrim(dt.Rows(0)("Reference"))
            txtIdentification.Value = G_objService.SB_MyTrim(dt.Rows(0)("Identification"))
            txtSpecialLedger.Value = G_objService.SB_MyTrim(dt.Rows(0)("SpecialLedger"))
            txtAlternativeUnifiedSubject.Value = G_objService.SB_MyTrim(dt.Rows(0)("AlternativeUnifiedSubject"))
            dtIssueDate.Value = G_objService.SB_MyTrim(dt.Rows(0)("IssueDate"))
            dtDueDate.Value = G_objService.SB_MyTrim(dt.Rows(0)("DueDate"))
            txtDrawer.Value = G_objService.SB_MyTrim(dt.Rows(0)("Drawer"))
            txtPayee.Value = G_objService.SB_MyTrim(dt.Rows(0)("Payee"))
            txtPayLocation.Value = G_objService.SB_MyTrim(dt.Rows(0)("PayLocation"))
            txtBankLocation.Value = G_objService.SB_MyTrim(dt.Rows(0)("BankLocation"))
            txtReasonCode.Value = G_objService.SB_MyTrim(dt.Rows(0)("ReasonCode"))
            txtNegativePosting.Value = G_objService.SB_MyTrim(dt.Rows(0)("NegativePosting"))
            txtPaymentTerms.Value = G_objService.SB_MyTrim(dt.Rows(0)("PaymentTerms"))
            txtTaxCode.Value = G_objService.SB_MyTrim(dt.Rows(0)("TaxCode"))
            txtCostCenter.Value = G_objService.SB_MyTrim(dt.Rows(0)("CostCenter"))
            txtWBSelement.Value = G_objService.SB_MyTrim(dt.Rows(0)("WBSelement"))
            txtProfitCenter.Value = G_objService.SB_MyTrim(dt.Rows(0)("ProfitCenter"))
            txtTradePartnerCode.Value = G_objService.SB_MyTrim(dt.Rows(0)("TradePartnerCode"))
            txtCustomerCode.Value = G_objService.SB_MyTrim(dt.Rows(0)("CustomerCode"))
            txtSupplierCode.Value = G_objService.SB_MyTrim(dt.Rows(0)("SupplierCode"))
            txtOrderItem.Value = G_objService.SB_MyTrim(dt.Rows(0)("OrderItem"))
            txtBusinessScope.Value = G_objService.SB_MyTrim(dt.Rows(0)("BusinessScope"))
            txtMateial.Value = G_objService.SB_MyTrim(dt.Rows(0)("Mateial"))
            txtFactory.Value = G_objService.SB_MyTrim(dt.Rows(0)("Factory"))
            txtSalesArea.Value = G_objService.SB_MyTrim(dt.Rows(0)("SalesArea"))
            txtReferenceCodeOne.Value = G_objService.SB_MyTrim(dt.Rows(0)("ReferenceCodeOne"))
            txtReferenceCodeTwo.Value = G_objService.SB_MyTrim(dt.Rows(0)("ReferenceCodeTwo"))
            txtReferenceCodeThree.Value = G_objService.SB_MyTrim(dt.Rows(0)("ReferenceCodeThree"))
            txtPaymentNature.Value = G_objService.SB_MyTrim(dt.Rows(0)("PaymentNature"))
            txtAssistAccounting.Value = G_objService.SB_MyTrim(dt.Rows(0)("AssistAccounting"))
            txtGovernmentSubsidies.Value = G_objService.SB_MyTrim(dt.Rows(0)("GovernmentSubsidies"))
            txtTransactionType.Value = G_objService.SB_MyTrim(dt.Rows(0)("TransactionType"))
        End If
    End Sub

    ''' <summary>
    ''' Returns FIV plus the current date as yyMMdd, a 9-character prefix, followed by an index from
    ''' SB_GetNextIndex. That index is looked up among 12-character codes starting with the prefix,
    ''' with 001 passed as the last argument.
    ''' </summary>
    Public Function GetFlowNo() As String
        '任务编号采用如下规则：FIV+年月日+3位流水号
        Dim strBH As String

        strBH = "FIV"
        Try

            strBH = strBH & Format(Now(), "yyMMdd")

            Dim strIdx As String = G_objService.SB_GetNextIndex("FinInvoiceVoucherTB", "VoucherCode", "substring(VoucherCode,1,9)='" & strBH & "'and len(VoucherCode)=12", "001")
            ' A result longer than 3 characters is used as the whole code; otherwise it is
            ' appended, so 001 gives FIV, six date digits and 001, 12 characters in all.
            If strIdx.Length > 3 Then
                strBH = strIdx
            Else
                strBH = strBH & strIdx
            End If
        Catch ex As Exception
            G_objService.Sys_WriteDebug("GetFlowNo", ex.Message)
            Throw ex
        End Try
        Return strBH
    End Function

    ''' <summary>
    ''' Derives a code from the row with the highest TaskID: its first run of digits plus one,
    ''' zero-padded to at least four digits after FIV. FIV0042 gives FIV0043; an empty table or a
    ''' code without digits gives FIV0001.
    ''' </summary>
    Public Function GetFlowNoNew() As String
        Dim strBH As String

        strBH = "FIV"
        Try
            Dim selectsql As String = "select top 1 VoucherCode from FinInvoiceVoucherTB order by TaskID desc"
            Dim dtcodeno As DataTable = G_objService.DB_ExecSelectSQLTable(selectsql, False)
            If dtcodeno.Rows.Count = 0 Then
                strBH = strBH & "0001"
            Else
                Dim CodeStr As String = ""
                Dim CodeNo As String = ""
                Dim mCodeIndex As Integer = 1
                Dim strCode As String = G_objService.SB_MyTrim(dtcodeno.Rows(0)("VoucherCode"))
                ' The lazy .*? still lets (\d+) take the whole first digit run, so X12Y34 yields
                ' 12.
                Dim mMatch As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strCode, ".*?(\d+)")
                If mMatch.Success() Then
                    CodeNo = mMatch.Groups(1).Value
                End If
                If CodeNo <> "" Then
                    ' A digit run beyond Int32 range makes Convert.ToInt32 throw, which is logged
                    ' and rethrown below.
                    mCodeIndex = mCodeIndex + Convert.ToInt32(CodeNo)
                End If

                '确保字符长度为4
                If mCodeIndex.ToString.Length = 1 Then
                    strBH = strBH & "000" & mCodeIndex.ToString
                ElseIf mCodeIndex.ToString.Length = 2 Then
                    strBH = strBH & "00" & mCodeIndex.ToString
                ElseIf mCodeIndex.ToString.Length = 3 Then
                    strBH = strBH & "0" & mCodeIndex.ToString
                ElseIf mCodeIndex.ToString.Length >= 4 Then
                    ' Numbers of five or more digits are appended unpadded, so the code grows past
                    ' FIV plus four digits.
                    strBH = strBH & mCodeIndex.ToString
                End If
            End If
        Catch ex As Exception
            G_objService.Sys_WriteDebug("GetFlowNoNew", ex.Message)
            Throw ex
        End Try
        Return strBH
    End Function

End Class

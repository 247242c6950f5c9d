' Builds invoices from the check notes whose IDs arrive in the ChkID query value. Page_Load runs
' on every request. It quotes the ID list and resolves the fee IDs under those notes. It rejects
' the request unless the notes collapse to a single finish-flag and tax-code pair, and on the
' first request it also fills the form from the first note and its counterparty.
' BtnSave_ServerClick relies on the fields Page_Load recomputed (strChkAccID, lChkAccID,
' strFeeIDs, lOK) and takes one of three paths: one invoice per tax-rate type when the species is
' 2, a pre-invoice when the signed fee total is positive, or a single regular invoice otherwise.
' MakeInvoiceServiceDetail adds transport details after a per-rate invoice whose service type is
' 4.
Imports Tatium.AWFinMain
Imports AWStkStock
Imports AWSysPrevlige
Imports AWWMSMain
Imports AWWebSvrCtl
''' <summary>
''' Page instance fields last for one request only, so every value the save handler reads is rebuilt
''' in Page_Load before the click event runs.
''' </summary>
Public Class SvcInvoiceinfoChkAccNew
    Inherits SysPageBase
    ''' <summary>
    ''' Invoice object reused for every invoice the save handler builds; each build calls
    ''' ClearData(False) before setting its fields.
    ''' </summary>
    Public oInvo As New SvcInvoice
    Public oInvoBase As New SvcInvoiceBase
    Public oHBL As New AWFMSMain.SvcCBPartBill
    Public strChkAccID As String '来源
    ''' <summary>
    ''' Numeric value of the first ID in ChkID only; ChkID "12,15" gives 12, and the form is filled
    ''' from that note alone.
    ''' </summary>
    Public lChkAccID As Integer
    ''' <summary>
    ''' Starts from the query string, is replaced on first load by the first note's ChkCdtDbtType,
    ''' and is passed to the fee-matching calls.
    ''' </summary>
    Public lCDType As Integer
    ''账单财务费用ids
    Public strFeeIDs As String = ""
    ''' <summary>
    ''' Outcome flag that starts at -1 on each request; 0 makes the save handler exit at once, and
    ''' the save paths set 1 after creating an invoice or finding an existing one.
    ''' </summary>
    Public lOK As Integer = -1
    Public strName As String = ""
    ''' <summary>
    ''' Runs before BtnSave_ServerClick on a postback, so the checks above the IsPostBack test guard
    ''' every save; an early Return also skips the control setup and PrvCheck at the end.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lCDType = G_objService.SB_MyVal(Request("CreditDebitType")) '0 蓝票  1 红票
        strChkAccID = G_objService.SB_MyTrim(Request("ChkID")) '此处为账单id
        ' Val of the first comma-separated element; a non-numeric first element yields 0, which
        ' leads to the no-check-note branch on first load.
        lChkAccID = Val(strChkAccID.Split(",")(0))
        If strChkAccID <> "" Then
            ' Doubles embedded quotes, then quotes each element for an IN list: 12,15 becomes
            ' '12','15'. GetGetFeeIDsByChkID and every later query on notes use this quoted form.
            strChkAccID = "'" + strChkAccID.Replace("'", "''").Replace(",", "','") + "'"
            '此处为账单下的费用ids
            strFeeIDs = SvcInvoice.GetGetFeeIDsByChkID(G_objService, strChkAccID)

        End If
        If Not strFeeIDs.Length > 0 Then
            Response.Write("<script>alert('未查询到可以开票的费用信息！');</script>")
            lOK = 0
            Return
        End If
        ' DISTINCT over FinishFlag and TaxCode: notes that are all finished and share one
        ' counterparty tax code collapse to a single row, which is the only case allowed to
        ' continue.
        Dim strSql As String = "select distinct FinishFlag,TaxCode from SvcCheckNote left join MTObject on SvcCheckNote.CheckObjectNo=MTObject.ObjectNo where CheckNoteID in(" + strChkAccID + ")"
        Dim t_dt As DataTable = Nothing
        t_dt = G_objService.DB_ExecSelectSQLTable(strSql, False)
        If Not t_dt Is Nothing AndAlso t_dt.Rows.Count > 0 Then
            If t_dt.Rows.Count > 1 Then
                ' With several distinct rows, an unfinished note is reported first; only when
                ' every row is finished does the difference have to lie in the tax code.
                If t_dt.Select("FinishFlag=0").Length > 0 Then
                    Response.Write("<script>alert('请注意，存在未完成的对账单，请完成在进行此操作！');</script>")
                    lOK = 0
                    Return
                Else
                    Response.Write("<script>alert('请注意，存在多个纳税人识别号，不可同时进行此操作！');</script>")
                    lOK = 0
                    Return
                End If
            End If
        Else
            ' No rows means none of the listed notes was found, so the page stops here.
            Response.Write("<script>alert('请注意，对账单传输过来数据查询失败，请联系管理员！');</script>")
            lOK = 0
            Return
        End If

        ' Only the first request fills the form; on postback the save handler reads the values the
        ' user left in the controls.
        If Not IsPostBack Then
            If lChkAccID > 0 Then
                Dim oChkAcc = New SvcCheckNote
                oChkAcc.SetService(G_objService)
                ' Fills the form from the first listed note only and overwrites lCDType with that
                ' note's type.
                If oChkAcc.LoadFromDB(Val(lChkAccID)) Then
                    lCDType = oChkAcc.ChkCdtDbtType
                    mtAccountObjectNo.Value = oChkAcc.CheckObjectNo
                    mtoverobject.Value = oChkAcc.CheckObjectNo
                    txtInvoiceNote.Value = oChkAcc.CheckNote
                    mtSectionNo.Value = oChkAcc.SectionNo
                    '加载账单客户的其他信息
                    Dim old As New AWSvcMain.MTObject
                    old.SetService(G_objService)
                    ' The counterparty named by the note's CheckObjectNo supplies the tax code,
                    ' the EMail3 value later stored as TaxAddress, and the bank fields.
                    old.LoadFromDB(mtoverobject.Value)
                    txtTaxCode.Value = old.TaxCode
                    txtEMail3.Value = old.EMail3
                    txtRMBBankCode.Value = old.RMBBankCode
                    txtRMBBankName.Value = old.RMBBankName
                    ' Takes the first contact row only; its name and e-mail fill the boxes that
                    ' later become DPContactPersonNo and DPContactTel.
                    Dim strSql1 As String = "Select MTContact.ContactNameC,MTContact.EMail as ContactEMail From MTContact where MTContact.ObjectNo='" & Replace(mtoverobject.Value, "'", "''") & "'"
                    Dim data As Data.DataTable = G_objService.DB_ExecSelectSQLTable(strSql1, False)
                    If data.Rows.Count > 0 Then
                        txtDPContactPersonNo.Value = data.Rows(0).Item("ContactNameC")
                        txtDPContactTel.Value = data.Rows(0).Item("ContactEMail")
                    End If
                    ' These two checks warn and set lOK but do not return, so the remaining
                    ' defaults still load; on postback lOK is decided again by the checks above
                    ' the IsPostBack test.
                    If oChkAcc.CheckObjectNo = "" Then
                        Response.Write("<script>alert('无有效客户，不可进行开票动作');</script>")
                        lOK = 0
                    End If
                    If oChkAcc.FinishFlag = 0 Then
                        Response.Write("<script>alert('未完成，请先完成后在进行合并开票');</script>")
                        lOK = 0
                    End If
                    ' A red note locks the account code and invoice date controls.
                    If oChkAcc.ChkCdtDbtType = 1 Then
                        txtAccountCode.Locked = True
                        dtInvoiceDate.Locked = True
                    End If
                End If

            Else
                Response.Write("<script>alert('请先添加对账单');</script>")
                lOK = 1
            End If

            ' DepartmentNo on the saved invoice reads the same parameter, while KPDepartmentNo
            ' takes whatever this control holds at save time.
            mtKPDepartmentNo.Value = G_objService.LG_GetParaStr(100)  '获取默认开票部门
            ctInvoiceType.Value = 1  '默认普票
            nmUSDExchangeRate.Value = 1
            oInvo.InvoiceType = 1 '默认普票
            Dim blnTaxRateSub As Boolean = False
            Dim blnTaxRateFive As Boolean = False
            Dim blnTaxRateSix As Boolean = False
            ' Collects which TaxRateType values occur among accounts whose CHKNumber matches a
            ' listed note's flow code; the three flags drive the red-invoice defaults below.
            Dim strSql2 As String = "select TaxRateType from SvcAccount left join SvcCheckNote on SvcAccount.CHKNumber=SvcCheckNote.CheckNoteFlowCode where SvcCheckNote.CheckNoteID in(" + strChkAccID + ")"
            Dim t_dt2 As DataTable = G_objService.DB_ExecSelectSQLTable(strSql2, False)
            If Not t_dt2 Is Nothing Then
                ' The flags are set whenever at least one account row comes back.
                If t_dt2.Rows.Count > 0 Then
                    If t_dt2.Select("TaxRateType=1000").Length > 0 Then
                        blnTaxRateSub = True
                    End If
                    If t_dt2.Select("TaxRateType=1060").Length > 0 Then
                        blnTaxRateFive = True
                    End If
                    If t_dt2.Select("TaxRateType=1090").Length > 0 Then
                        blnTaxRateSix = True
                    End If
                End If
            End If
            If lCDType = 1 Then '红票 
                ' Invoice type becomes 0 only when 1000 is the only one of the three checked rates
                ' present; rows with 1000 and 1060 leave type 1.
                If blnTaxRateSub = True And blnTaxRateFive = False And blnTaxRateSix = False Then
                    ctInvoiceType.Value = 0
                End If
                ' Service type 4 is preset only when 1090 is the only one of the three checked
                ' rates present, which later makes the per-rate save path add a service detail.
                If blnTaxRateSub = False And blnTaxRateFive = False And blnTaxRateSix = True Then
                    ctInvoiceServiceType.Value = 4
                End If
                ' Species 2 is the value that routes the save handler into the per-tax-rate path.
                ctInvoiceSpecies.Value = 2 '默认红票
            End If

        Else
        End If
        ' These settings and the privilege check run on every request that passes the early
        ' checks, postbacks included.
        ctTaxRate.AttEvents = "onchange|onChangeTax()"
        mtAccountObjectNo.SelPara = "AccountObjectNo"
        mtoverobject.SelPara = "overobject"
        MTswh.SelPara = "SWH"
        m_lInputChkIdx = 101
        PrvCheck()
    End Sub


    ''' <summary>
    ''' Page_Load has already recomputed strFeeIDs and lOK for this postback, so a 0 from its checks
    ''' stops the save here.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If lOK = 0 Then Exit Sub
        oHBL.SetService(G_objService)
        oInvo.SetService(G_objService)
        If strFeeIDs = "" Then
            Response.Write("<script>alert('未找到对账单下的相对应的费用,发起开票失败！');</script>")
        Else
            Dim aa As DataTable
            Dim strSql As String = ""
            ' Signed fee total: accounts with CreditDebitType 0 count negative, all others
            ' positive. For example, 500 on a type-1 account and 200 on a type-0 account give 300.
            ' An aggregate without GROUP BY returns one row even when no fee matches.
            strSql = "select   sum(case when SvcAccount.CreditDebitType=0 then  -SvcAccount.TotalFeeAmount else SvcAccount.TotalFeeAmount end ) amount from SvcOrderFee "
            strSql &= " inner join SvcAccount on SvcOrderFee.AccountID =SvcAccount.AccountID"
            strSql &= " where  SvcOrderFee.AccountID>-1 "
            strSql &= " "
            strSql &= " And  SvcOrderFee.OrderFeeID in (" & strFeeIDs & ")"
            aa = G_objService.DB_ExecSelectSQLTable(strSql, False)
            If aa.Rows.Count > 0 Then
                ' Species 2 splits the fees by tax-rate type and builds one invoice per type;
                ' otherwise the sign of the total picks a pre-invoice or a regular invoice.
                If ctInvoiceSpecies.Value = 2 Then
                    ''验证可开发票信息
                    If Not oInvo.ChkFeeToInvo(strFeeIDs, ctInvoiceType.Value, ctCurrencyType.Value, nmUSDExchangeRate.Value) Then
                        m_strErrorMsg = oInvo.ErrorMessage
                        lOK = 0
                        Exit Sub
                    End If

                    strSql = ""
                    strSql &= vbCrLf & "Select "
                    strSql &= vbCrLf & vbTab & "SvcAccount.TaxRateType"
                    strSql &= vbCrLf & "From "
                    strSql &= vbCrLf & vbTab & "SvcOrderFee"
                    strSql &= vbCrLf & vbTab & "inner join SvcAccount on SvcOrderFee.AccountID =SvcAccount.AccountID"
                    ' The fee filter sits in the ON clause of an inner join, so it limits rows as
                    ' a WHERE clause would; grouping yields one row per distinct TaxRateType.
                    strSql &= vbCrLf & vbTab & "And SvcOrderFee.OrderFeeID in (" & strFeeIDs & ")"
                    strSql &= vbCrLf & "Group by "
                    strSql &= vbCrLf & vbTab & "SvcAccount.TaxRateType"

                    ' Each row of this table drives one pass of the loop below, and each pass
                    ' reuses oInvo for a new invoice holding only that rate's fees.
                    Dim dtTaxRates As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)
                    For l = 0 To dtTaxRates.Rows.Count - 1
                        Dim m_IntTaxRateType As Integer = G_objService.SB_MyVal(dtTaxRates.Rows(l).Item("TaxRateType"))
                        Dim strSqlACCChk As String = ""
                        Dim dt As DataTable = Nothing
                        strSqlACCChk = ""
                        strSqlACCChk &= vbCrLf & "Select "
                        strSqlACCChk &= vbCrLf & vbTab & "SvcCheckNote.CheckNoteFlowCode"
                        strSqlACCChk &= vbCrLf & vbTab & ",SvcCheckNote.ChkCdtDbtType"
                        strSqlACCChk &= vbCrLf & vbTab & ",ISTMSFlag"
                        strSqlACCChk &= vbCrLf & vbTab & ",ISWMSFlag"
                        strSqlACCChk &= vbCrLf & vbTab & ",ISFMSFlag"
                        strSqlACCChk &= vbCrLf & vbTab & ",SvcOrderFee.OrderFeeID"
                        strSqlACCChk &= vbCrLf & "From"
                        strSqlACCChk &= vbCrLf & vbTab & "SvcOrderFee"
                        strSqlACCChk &= vbCrLf & vbTab & "Inner join SvcAccount on SvcOrderFee.AccountID =SvcAccount.AccountID  "
                        strSqlACCChk &= vbCrLf & vbTab & "And SvcAccount.TaxRateType=" & m_IntTaxRateType
                        strSqlACCChk &= vbCrLf & vbTab & "And SvcOrderFee.OrderFeeID In (" & strFeeIDs & ")"
                        ' Joins through SvcCheckNoteDetail to reach the note of each fee,
                        ' supplying the flow codes and system flags for this rate's fees.
                        strSqlACCChk &= vbCrLf & vbTab & "Inner Join SvcCheckNoteDetail On SvcAccount.AccountID = SvcCheckNoteDetail.AccountID"
                        strSqlACCChk &= vbCrLf & vbTab & "Inner Join SvcCheckNote On SvcCheckNoteDetail.CheckNoteID = SvcCheckNote.CheckNoteID "
                        dt = G_objService.DB_ExecSelectSQLTable(strSqlACCChk, False)
                        Dim strCHKFLow As String = ""
                        Dim TmpISTMSFlag, TmpISWMSFlag, TmpISFMSFlag, TmpChkCdtDbtType As Integer
                        Dim strFeeIDsTmp As String = ""
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ' Deduplicates with a substring test, so a flow code already contained
                            ' in the collected text is not appended again.
                            If InStr(strCHKFLow, dt.Rows(i).Item("CheckNoteFlowCode")) = 0 Then
                                strCHKFLow += "," & G_objService.SB_MyTrim(dt.Rows(i).Item("CheckNoteFlowCode"))
                            End If
                            ' The flags and type are overwritten on each row, so the invoice takes
                            ' the values of the last row returned.
                            TmpISTMSFlag = G_objService.SB_MyVal(dt.Rows(i).Item("ISTMSFlag"))
                            TmpISWMSFlag = G_objService.SB_MyVal(dt.Rows(i).Item("ISWMSFlag"))
                            TmpISFMSFlag = G_objService.SB_MyVal(dt.Rows(i).Item("ISFMSFlag"))
                            TmpChkCdtDbtType = G_objService.SB_MyVal(dt.Rows(i).Item("ChkCdtDbtType"))
                            strFeeIDsTmp += "," & G_objService.SB_MyVal(dt.Rows(i).Item("OrderFeeID"))
                        Next
                        ' Drops the leading comma the loop adds: ",A,B" becomes "A,B".
                        strCHKFLow = Right(strCHKFLow, strCHKFLow.Length - 1)
                        strFeeIDsTmp = Right(strFeeIDsTmp, strFeeIDsTmp.Length - 1)
                        oInvo.ClearData(False)
                        oInvo.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.InputWrite
                        oInvo.InvoiceCode = oInvo.FlowNo
                        oInvo.HBillID = -1
                        oInvo.InnerType = 2
                        ' The tax rate here is the TaxRateType of this group, not the form's
                        ' ctTaxRate value used by the other two paths.
                        oInvo.TaxRate = m_IntTaxRateType
                        oInvo.InvoiceType = ctInvoiceType.Value
                        oInvo.AccountObjectNo = mtAccountObjectNo.Value
                        oInvo.OverObject = mtoverobject.Value
                        oInvo.USDExchangeRate = nmUSDExchangeRate.Value
                        oInvo.InvoiceNote = txtInvoiceNote.Value
                        oInvo.ObjectName = oInvo.GetMTObjectName(oInvo.OverObject)

                        oInvo.CurrencyType = ctCurrencyType.Value
                        oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
                        oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        oInvo.MakingDate = Now()
                        oInvo.KPDepartmentNo = mtKPDepartmentNo.Value '开票部门
                        oInvo.Cumulativesum = ctCumulativesum.Value
                        oInvo.TaxCode = txtTaxCode.Value
                        oInvo.TaxAddress = txtEMail3.Value
                        oInvo.RMBBankCode = txtRMBBankCode.Value
                        oInvo.RMBBankName = txtRMBBankName.Value
                        oInvo.InvoiceSpecies = ctInvoiceSpecies.Value
                        oInvo.DPContactPersonNo = txtDPContactPersonNo.Value '联系人
                        oInvo.DPContactTel = txtDPContactTel.Value '联系人电话号码
                        oInvo.InteriorInvoiceType = 1
                        oInvo.ChkNoteFlowCode = strCHKFLow
                        oInvo.ISTMSFlag = TmpISTMSFlag
                        oInvo.ISWMSFlag = TmpISWMSFlag
                        oInvo.ISFMSFlag = TmpISFMSFlag
                        oInvo.InvoiceServiceType = Me.ctInvoiceServiceType.Value
                        oInvo.AccBillPayType = Me.ctAccBillPayType.Value
                        oInvo.CreditDebitType = TmpChkCdtDbtType

                        oInvoBase.SetService(G_objService)
                        Dim lInvoID As Integer = -1
                        ' Receives the quoted note list. True allows a new invoice; False with a
                        ' positive lInvoID means an invoice already exists, and the page adopts
                        ' that ID as a success.
                        If (oInvoBase.ChangecheckInvo(strChkAccID.ToString(), TmpChkCdtDbtType, lInvoID)) Then
                            If (oInvo.SaveToDB) Then
                                ' Only this rate's fee IDs are matched to the saved invoice; the
                                ' approval-flag reset, service detail and success message follow
                                ' only when matching returns True.
                                If oInvo.MakInvoiceNew(strFeeIDsTmp, oInvo.InvoiceID, lCDType) Then
                                    oInvo.ChangeAppFlag(oInvo.InvoiceID, 0)
                                    ' Service type 4 comes from the form control, which first load
                                    ' presets when 1090 is the only flagged rate.
                                    If oInvo.InvoiceServiceType = 4 Then
                                        MakeInvoiceServiceDetail(oInvo.InvoiceID)
                                    End If
                                    Response.Write("<script>alert('生成成功！发票流水号为(" & oInvo.InvoiceCode & ")');</script>")
                                    lOK = 1
                                End If
                            End If
                        Else
                            If (lInvoID > 0) Then
                                oInvo.InvoiceID = lInvoID
                                lOK = 1
                            Else
                                m_strErrorMsg = oInvoBase.ErrorMessage
                                lOK = 0
                            End If

                        End If
                    Next
                Else
                    ' A positive signed total goes to the pre-invoice path; zero or a negative
                    ' total falls through to the regular invoice below.
                    If G_objService.SB_MyVal(aa.Rows(0).Item("amount")) > 0 Then '预发票
                        oInvo.ClearData(False)
                        oInvo.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.InputWrite
                        ' Pre-invoices take their code from YFlowNo, regular invoices from
                        ' GFlowNo, and per-rate invoices from FlowNo.
                        oInvo.InvoiceCode = oInvo.YFlowNo
                        oInvo.HBillID = -1
                        oInvo.InnerType = 2
                        oInvo.TaxRate = ctTaxRate.Value
                        oInvo.InvoiceType = ctInvoiceType.Value
                        oInvo.AccountObjectNo = mtAccountObjectNo.Value
                        oInvo.OverObject = mtoverobject.Value
                        oInvo.USDExchangeRate = nmUSDExchangeRate.Value
                        oInvo.InvoiceNote = txtInvoiceNote.Value
                        oInvo.ObjectName = oInvo.GetMTObjectName(oInvo.OverObject)

                        oInvo.CurrencyType = ctCurrencyType.Value
                        oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
                        oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        oInvo.MakingDate = Now()
                        oInvo.LatestDate = Now()
                        oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
                        oInvo.KPDepartmentNo = mtKPDepartmentNo.Value '开票部门
                        oInvo.Cumulativesum = ctCumulativesum.Value
                        oInvo.TaxCode = txtTaxCode.Value
                        oInvo.TaxAddress = txtEMail3.Value
                        oInvo.RMBBankCode = txtRMBBankCode.Value
                        oInvo.RMBBankName = txtRMBBankName.Value
                        oInvo.InvoiceSpecies = ctInvoiceSpecies.Value
                        oInvo.AccBillPayType = Me.ctAccBillPayType.Value
                        Dim sscode As String = ""
                        Dim strInvoIDs As String = ""
                        ' Receives every fee ID and the prepared oInvo; an empty sscode is treated
                        ' as the note already having a pre-invoice, and both outcomes leave lOK at
                        ' 0.
                        strInvoIDs = oInvoBase.MakeVerfiyInvoBase(G_objService, strFeeIDs, oInvo, sscode)
                        If sscode = "" Then
                            Response.Write("<script>alert('该对账单已发起预票！');</script>")
                            lOK = 0
                        Else
                            Response.Write("<script>alert('发起预票成功！预票号为(" & sscode & ")');</script>")
                            lOK = 0
                        End If

                    Else
                        ''验证可开发票信息
                        If Not oInvo.ChkFeeToInvo(strFeeIDs, ctInvoiceType.Value, ctCurrencyType.Value, nmUSDExchangeRate.Value) Then
                            m_strErrorMsg = oInvo.ErrorMessage
                            lOK = 0
                            Exit Sub
                        End If
                        oInvo.ClearData(False)
                        oInvo.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.InputWrite
                        oInvo.InvoiceCode = oInvo.GFlowNo
                        oInvo.HBillID = -1
                        oInvo.InnerType = 2
                        oInvo.TaxRate = ctTaxRate.Value
                        oInvo.InvoiceType = ctInvoiceType.Value
                        oInvo.AccountObjectNo = mtAccountObjectNo.Value
                        oInvo.OverObject = mtoverobject.Value
                        oInvo.USDExchangeRate = nmUSDExchangeRate.Value
                        oInvo.InvoiceNote = txtInvoiceNote.Value
                        oInvo.ObjectName = oInvo.GetMTObjectName(oInvo.OverObject)

                        oInvo.CurrencyType = ctCurrencyType.Value
                        oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
                        oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        oInvo.MakingDate = Now()
                        oInvo.LatestDate = Now()
                        oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
                        oInvo.KPDepartmentNo = mtKPDepartmentNo.Value '开票部门
                        oInvo.Cumulativesum = ctCumulativesum.Value
                        oInvo.TaxCode = txtTaxCode.Value
                        oInvo.TaxAddress = txtEMail3.Value
                        oInvo.RMBBankCode = txtRMBBankCode.Value
                        oInvo.RMBBankName = txtRMBBankName.Value
                        oInvo.InvoiceSpecies = ctInvoiceSpecies.Value
                        oInvo.AccBillPayType = Me.ctAccBillPayType.Value

                        ' The flow code and system flags come from the first listed note only, and
                        ' CreditDebitType is set to 0 whenever that note loads.
                        Dim oChkAcc = New SvcCheckNote
                        oChkAcc.SetService(G_objService)
                        If oChkAcc.LoadFromDB(Val(lChkAccID)) Then
                            oInvo.ChkNoteFlowCode = oChkAcc.CheckNoteFlowCode
                            oInvo.ISTMSFlag = oChkAcc.ISTMSFlag
                            oInvo.ISWMSFlag = oChkAcc.ISWMSFlag
                            oInvo.ISFMSFlag = oChkAcc.ISFMSFlag
                            oInvo.CreditDebitType = 0
                        End If
                        ' With the note loaded, CreditDebitType is 0, so InteriorInvoiceType
                        ' becomes 2 and matching uses MakInvoiceNew; the other arms depend on the
                        ' value left by ClearData when the load fails.
                        If oInvo.CreditDebitType = 1 Then
                            oInvo.InteriorInvoiceType = 0
                        Else
                            oInvo.InteriorInvoiceType = 2
                        End If
                        oInvoBase.SetService(G_objService)
                        Dim lInvoID As Integer = -1
                        ' Unlike the per-rate path, this existence check receives only the first
                        ' note's numeric ID and that note's type.
                        If (oInvoBase.ChangecheckInvo(lChkAccID.ToString(), oChkAcc.ChkCdtDbtType, lInvoID)) Then
                            If (oInvo.SaveToDB) Then
                                ''匹配订单
                                Dim blnMatched As Boolean = False
                                If (oInvo.CreditDebitType = 1) Then
                                    If (oInvoBase.MakVerfiyInvoice(strFeeIDs, oInvo.InvoiceID, lCDType)) Then
                                        blnMatched = True
                                    Else
                                        m_strErrorMsg = oInvoBase.ErrorMessage
                                    End If
                                Else
                                    If (oInvo.MakInvoiceNew(strFeeIDs, oInvo.InvoiceID, lCDType)) Then
                                        blnMatched = True
                                    Else
                                        m_strErrorMsg = oInvo.ErrorMessage
                                    End If
                                End If

                                ' The approval flag is reset only when the fee matching above
                                ' returned True.
                                If blnMatched Then
                                    oInvo.ChangeAppFlag(oInvo.InvoiceID, 0)
                                    Response.Write("<script>alert('发起发票成功');</script>")
                                End If
                                ' lOK ends at 0 here whether or not matching succeeded.
                                lOK = 0
                            End If
                        Else
                            If (lInvoID > 0) Then
                                oInvo.InvoiceID = lInvoID
                                lOK = 1
                            Else
                                m_strErrorMsg = oInvoBase.ErrorMessage
                                lOK = 0
                            End If

                        End If
                    End If
                End If
            End If

        End If

    End Sub
    ''更新推送相关服务明细
    Public Function MakeInvoiceServiceDetail(ByVal lMyInvoiceID As Integer) As Boolean
        ' Builds one service-detail record for the invoice from trip data reached through the
        ' accounts linked to it by InvoID. TOP 1 limits the query to a single row, so each
        ' collected list holds at most one value, and the record is saved only when that row
        ' exists. The save handler ignores the result.
        Dim oInvoiceSD As New AWSvcMain.SvcInvoiceServiceDetail
        oInvoiceSD.SetService(G_objService)
        oInvoiceSD.ClearData(False)
        oInvoiceSD.InvoiceID = lMyInvoiceID
        Dim strSql As String = ""
        Dim dt As DataTable = Nothing
        strSql = ""
        strSql &= vbCrLf & "Select Top 1"
        strSql &= vbCrLf & vbTab & "TrkCarBill.CarCode"
        strSql &= vbCrLf & vbTab & ",MTMaterial.MaterialNameC "
        ' Place text is province plus city when the province's SubLevel is 0, otherwise province
        ' plus area; ISNULL turns a missing combination into an empty string.
        strSql &= vbCrLf & vbTab & ",ISNull(Case When LoadProvinceNo.SubLevel = 0  Then LoadProvinceNo.ProvinceNameE + LoadCityNo.CityNameC Else LoadProvinceNo.ProvinceNameE + LoadAreaNo.AreaNameC End,'') 'Load'"
        strSql &= vbCrLf & vbTab & ",ISNull(Case When DestProvinceNo.SubLevel = 0  Then DestProvinceNo.ProvinceNameE + DestCityNo.CityNameC Else DestProvinceNo.ProvinceNameE + DestAreaNo.AreaNameC End,'')" & vbTab & "'Dest'"
        strSql &= vbCrLf & "From "
        strSql &= vbCrLf & vbTab & "SvcAccount "
        strSql &= vbCrLf & vbTab & "Inner Join SvcOrderBill On SvcAccount.OrderBillID = SvcOrderBill.OrderBillID"
        strSql &= vbCrLf & vbTab & "Inner Join SvcOrderPort On SvcOrderBill.OrderPortID = SvcOrderPort.OrderPortID"
        strSql &= vbCrLf & vbTab & "Inner Join TrkTransBill On SvcOrderBill.OrderBillID = TrkTransBill.OrderBillID"
        strSql &= vbCrLf & vbTab & "Inner Join TrkTransItem On TrkTransBill.TrkTransBillID = TrkTransItem.TrkTransBillID"
        strSql &= vbCrLf & vbTab & "Inner Join TrkCarBill On TrkTransBill.TrkCarBillID = TrkCarBill.TrkCarBillID"
        strSql &= vbCrLf & vbTab & "Inner Join TrkCargoItem On TrkTransItem.TrkCargoItemID = TrkCargoItem.TrkCargoItemID"
        strSql &= vbCrLf & vbTab & "And TrkCargoItem.OrderBillID = SvcOrderBill.OrderBillID"
        strSql &= vbCrLf & vbTab & "Left Join MTMaterial On TrkCargoItem.TrkCargoNo = MTMaterial.MaterialNo"
        strSql &= vbCrLf & vbTab & "Left Join MTProvince As LoadProvinceNo On SvcOrderPort.LoadProvinceNo= LoadProvinceNo.ProvinceNo"
        strSql &= vbCrLf & vbTab & "left Join MTCity As LoadCityNo On SvcOrderPort.LoadCityNo = LoadCityNo.CityNo   "
        strSql &= vbCrLf & vbTab & "Left Join MTArea As LoadAreaNo On SvcOrderPort.LoadAreaNo= LoadAreaNo.AreaNo  "
        strSql &= vbCrLf & vbTab & "Left Join MTProvince As DestProvinceNo On SvcOrderPort.DestProvinceNo= DestProvinceNo.ProvinceNo "
        strSql &= vbCrLf & vbTab & "left Join MTCity As DestCityNo On SvcOrderPort.DestCityNo = DestCityNo.CityNo "
        strSql &= vbCrLf & vbTab & "Left Join MTArea As DestAreaNo On SvcOrderPort.DestAreaNo= DestAreaNo.AreaNo "
        strSql &= vbCrLf & "Where "
        strSql &= vbCrLf & vbTab & "SvcAccount.InvoID = " & lMyInvoiceID
        dt = G_objService.DB_ExecSelectSQLTable(strSql, False)
        Dim strCarCodes As String = ""
        Dim strMaterialName As String = ""
        Dim strLoad As String = ""
        Dim strDest As String = ""
        If Not dt Is Nothing And dt.Rows.Count > 0 Then
            For l = 0 To dt.Rows.Count - 1
                ' Each value is appended with a leading comma unless the collected text already
                ' contains it.
                If (InStr(strCarCodes, G_objService.SB_MyTrim(dt.Rows(l).Item("CarCode"))) = 0) Then
                    strCarCodes += "," + G_objService.SB_MyTrim(dt.Rows(l).Item("CarCode"))
                End If
                If (InStr(strMaterialName, G_objService.SB_MyTrim(dt.Rows(l).Item("MaterialNameC"))) = 0) Then
                    strMaterialName += "," + G_objService.SB_MyTrim(dt.Rows(l).Item("MaterialNameC"))
                End If
                If (InStr(strLoad, G_objService.SB_MyTrim(dt.Rows(l).Item("Load"))) = 0) Then
                    strLoad += "," + G_objService.SB_MyTrim(dt.Rows(l).Item("Load"))
                End If
                If (InStr(strDest, G_objService.SB_MyTrim(dt.Rows(l).Item("Dest"))) = 0) Then
                    strDest += "," + G_objService.SB_MyTrim(dt.Rows(l).Item("Dest"))
                End If
            Next


            oInvoiceSD.InvoiceServiceType = "04"
            oInvoiceSD.TransportType = 1
            ' Strips the leading comma, and leaves an empty string when nothing was collected.
            oInvoiceSD.TransportNumberPlate = If(strCarCodes = "", "", Right(strCarCodes, strCarCodes.Length - 1))
            oInvoiceSD.FreightTransName = If(strMaterialName = "", "", Right(strMaterialName, strMaterialName.Length - 1))
            oInvoiceSD.DeparturePlace = If(strLoad = "", "", Right(strLoad, strLoad.Length - 1))
            oInvoiceSD.ArrivePlace = If(strDest = "", "", Right(strDest, strDest.Length - 1))
            oInvoiceSD.SaveToDB()
        End If
    End Function
    ''' <summary>
    ''' Checks the page privilege for the input status against the invoice object; reached only at
    ''' the end of a Page_Load that passed its early checks.
    ''' </summary>
    Private Sub PrvCheck()
        Me.PageChkPrvObject(AWFMSMain.SvcCBPartBill.AWStatusConst.Input, oInvo)
    End Sub


End Class

' Edits one invoice record on a web page, loading it by the MainKey query value or starting a
' blank one. Page_Load binds the invoice object to the service, fills the controls through
' ShowFrObj on the first request, locks the form when status flags or the user's group call for
' it, and builds SQL filter fragments for the tab control. On save, DoSave reloads the record,
' copies control values back through SaveToObj, checks the invoice number for duplicates, writes
' to the database and redirects to the same page with the saved key.
Imports AWSysBase.SysConst
Imports AWFMSMainBase

Partial Class FMSInvoiceRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A new instance is created for every request, so its state comes only from LoadFromDB or from
    ''' the control values copied in on that request.
    ''' </summary>
    Public oInvo As New Tatium.AWFinMain.SvcInvoice
    Public lMainKey As Integer
#Region " Web Form 设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不执行任何其它操作，将页初始化代码放入用户代码中。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        oInvo.SetService(G_objService)
        ' A MainKey of zero or below, including an absent one, selects the new-invoice path here
        ' and in DoSave.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oInvo.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                    ' Type 2 invoices keep their type and currency fixed once saved, because the
                    ' account filter built below depends on both.
                    If oInvo.InvoiceType = 2 Then
                        PageLockCtrl(Me.ctInvoiceType)
                        PageLockCtrl(Me.ctCurrencyType)
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
                    Response.Write(oInvo.ErrorMessage)
                End If
            Else
                oInvo.MakingDate = Now
                oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oInvo.LatestDate = Now
                oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
                oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
                oInvo.InnerType = 2
                Call ShowFrObj()
            End If
        Else
            ' On postback the controls keep their own posted values, so the record is reloaded
            ' only to drive the lock check and the tab filters.
            If lMainKey > 0 Then
                If Not oInvo.LoadFromDB(lMainKey) Then
                    m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
                End If
            End If
        End If

        ' This check runs on postbacks too, before the save handler, after oInvo has been
        ' reloaded from the database on that request.
        If oInvo.ApplyFlag <> 0 Or oInvo.PrintFlag <> 0 Or oInvo.DeleteFlag <> 0 Or oInvo.ReceiveFlag <> 0 Or oInvo.TransFlag <> 0 Then
            PageLockForm()
        End If

        Dim strWhere As String = ""
        ' Only types 0 and 1 narrow the tab's first filter by debit/credit side. Other types leave
        ' strWhere empty.
        If oInvo.InvoiceType = 0 Or oInvo.InvoiceType = 1 Then
            strWhere = strWhere & " And SvcAccount.CreditDebitType=" & oInvo.CreditDebitType
        End If

        CtlTabExt1.FormPageIndex = 70123
        CtlTabExt1.TabPara(0) = oInvo.InvoiceID
        CtlTabExt1.TabPara(1) = strWhere
        ' With no department, the department, fee-type, side and tax-rate clauses are all skipped.
        ' Example: type 1 with no department gives " " + " and SvcAccount.accountType<>'2' " + the
        ' FeeObjectNo clause.
        If oInvo.DepartmentNo = "" Then
            CtlTabExt1.TabPara(2) = " "
        Else
            ' Single quotes are doubled before embedding, so a value such as A'B becomes A''B
            ' inside the SQL literal.
            CtlTabExt1.TabPara(2) = " And SvcAccount.DepartmentNo='" & Replace(oInvo.DepartmentNo, "'", "''") & "' And SvcAccount.InnerFeetype <> 2 and SvcAccount.CreditDebitType='" & oInvo.CreditDebitType & "' and svcaccount.TaxRateType ='" & oInvo.TaxRate & "' "
        End If
        If oInvo.InvoiceType = 2 Then
            CtlTabExt1.TabPara(2) = CtlTabExt1.TabPara(2) & " and SvcAccount.CurrencyType ='" & oInvo.CurrencyType & "'  and (SvcAccount.accountType='2' or SvcAccount.accountType='4') "
        Else
            CtlTabExt1.TabPara(2) = CtlTabExt1.TabPara(2) & "  and  SvcAccount.accountType<>'2'  "
        End If
        ' The fee-object clause is always appended, whatever the department and invoice type.
        CtlTabExt1.TabPara(2) = CtlTabExt1.TabPara(2) & " And SvcAccount.FeeObjectNo='" & Replace(oInvo.AccountObjectNo, "'", "''") & "'"

        mtAccountObjectNo.SelPara = "AccountObjectNo"
        '是否会计
        Dim sqlUserOK As String
        sqlUserOK = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim rsUserOK As ADODB.Recordset

        rsUserOK = G_objService.DB_ExecSelectSQL(sqlUserOK, False)
        If Not rsUserOK.EOF Then
            If G_objService.SB_MyVal(rsUserOK.Fields("UserGroupNo").Value) = 39 Then  '会计
                Me.mtDepartmentNo.Locked = False
            End If
        End If
        Call PrvCheck()
        '是否财务
        If Not rsUserOK.EOF Then
            ' This runs after the group-39 unlock and after PrvCheck, so group 38 ends with the
            ' whole form locked.
            If G_objService.SB_MyVal(rsUserOK.Fields("UserGroupNo").Value) = 38 Then
                Call PageLockForm()
            End If
        End If

    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()

    End Sub


    ''' <summary>
    ''' The save path reloads the record rather than trusting the object from Page_Load, then
    ''' refuses the save if any status flag was set since the page was shown.
    ''' </summary>
    Private Function DoSave() As Boolean
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        If lMainKey > 0 Then
            oInvo.SetService(G_objService)
            oInvo.ObjStatus = SysObjStatusConstants.SysObjStatus_Modify
            If Not oInvo.LoadFromDB(lMainKey) Then
                m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
                Exit Function
            End If
            If oInvo.ApplyFlag <> 0 Or oInvo.PrintFlag <> 0 Or oInvo.DeleteFlag <> 0 Or oInvo.ReceiveFlag <> 0 Or oInvo.TransFlag <> 0 Then
                m_strErrorMsg = "Save Data Error! The invoice is locked."
                Exit Function
            End If

            ' Form values overwrite the loaded properties. The latest date and editor are stamped
            ' afterwards so they replace the posted ones.
            Call SaveToObj()
            oInvo.LatestDate = Now
            oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
            ' The current key is passed so the record's own invoice number is not treated as a
            ' duplicate. A duplicate stops the save with a browser alert.
            If oInvo.invCode(txtAccountCode.Value, lMainKey) = False Then
                Response.Write("<script>alert('发票号重复!');</script>")
            Else
                If oInvo.SaveToDB = True Then
                    ' Redirecting to the plain path with MainKey makes the next GET load the saved
                    ' record through the Page_Load path.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" + Me.Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" & oInvo.InvoiceID & "';</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oInvo.ErrorMessage
                End If
            End If
        Else
            '新纪录添加
            oInvo.SetService(G_objService)
            ' Clearing the object with Initial status makes SaveToDB insert rather than update.
            oInvo.ClearData(False)
            oInvo.ObjStatus = SysObjStatusConstants.SysObjStatus_Initial
            oInvo.TaxRate = 1000
            Call SaveToObj()
            '生成批次号
            oInvo.InvoiceCode = oInvo.FlowNo()
            oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oInvo.MakingDate = Now
            ' -1 is passed as the key because a new record has no row of its own to exclude from
            ' the duplicate check.
            If oInvo.invCode(txtAccountCode.Value, -1) = False Then
                Response.Write("<script>alert('发票号重复!');</script>")
            Else
                If oInvo.SaveToDB = False Then
                    m_strErrorMsg = "Save Data Error!" & oInvo.ErrorMessage
                Else
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" + Me.Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" & oInvo.InvoiceID & "';</script>")
                End If
            End If

        End If

    End Function


    ''' <summary>
    ''' Copies every displayed property into its control. nmOverFeeAmount is filled here but not
    ''' read back in SaveToObj, so it is display-only.
    ''' </summary>
    Private Sub ShowFrObj()
        '初始化图形界面
        txtInvoiceCode.Value = oInvo.InvoiceCode
        ctInvoiceType.Value = oInvo.InvoiceType
        mtLTPersonNo.Value = oInvo.LatestPersonNo
        dtLTDate.Value = oInvo.LatestDate
        mtAccountObjectNo.Value = oInvo.AccountObjectNo
        txtAccountCode.Value = oInvo.AccountCode
        dtInvoiceDate.Value = oInvo.InvoiceDate
        txtObjectName.Value = oInvo.ObjectName
        mtDepartmentNo.Value = oInvo.DepartmentNo
        txtInvoSales.Value = oInvo.InvoSales
        ctCreditDebitType.Value = oInvo.CreditDebitType
        ctCurrencyType.Value = oInvo.CurrencyType
        nmTotalFeeAmount.Value = oInvo.TotalFeeAmount
        txtDRCode.Value = oInvo.DRCode
        txtVessleName.Value = oInvo.VessleName
        txtVoyage.Value = oInvo.Voyage
        dtVoyageDate.Value = oInvo.VoyageDate
        txtJOBNO.Value = oInvo.JOBNO
        txtInvoiceNote.Value = oInvo.InvoiceNote
        txtLoadingPortName.Value = oInvo.LoadingPortName
        txtDeliveryPortName.Value = oInvo.DeliveryPortName
        ctTaxRate.Value = oInvo.TaxRate
        nmOverFeeAmount.Value = oInvo.OverFeeAmount
    End Sub

    ''' <summary>
    ''' Reverse of ShowFrObj. Its assignments rely on implicit conversion of the control values into
    ''' the property types.
    ''' </summary>
    Private Sub SaveToObj()
        '保存到数据库对象中
        oInvo.InvoiceCode = txtInvoiceCode.Value
        oInvo.InvoiceType = ctInvoiceType.Value
        oInvo.LatestPersonNo = mtLTPersonNo.Value
        oInvo.LatestDate = dtLTDate.Value
        oInvo.AccountObjectNo = mtAccountObjectNo.Value
        oInvo.AccountCode = txtAccountCode.Value
        oInvo.InvoiceDate = dtInvoiceDate.Value
        oInvo.ObjectName = txtObjectName.Value
        oInvo.DepartmentNo = mtDepartmentNo.Value
        oInvo.InvoSales = txtInvoSales.Value
        oInvo.CreditDebitType = ctCreditDebitType.Value
        oInvo.CurrencyType = ctCurrencyType.Value
        oInvo.TotalFeeAmount = nmTotalFeeAmount.Value
        oInvo.DRCode = txtDRCode.Value
        oInvo.VessleName = txtVessleName.Value
        oInvo.Voyage = txtVoyage.Value
        oInvo.VoyageDate = dtVoyageDate.Value
        oInvo.JOBNO = txtJOBNO.Value
        oInvo.InvoiceNote = txtInvoiceNote.Value
        oInvo.LoadingPortName = txtLoadingPortName.Value
        oInvo.DeliveryPortName = txtDeliveryPortName.Value
        oInvo.TaxRate = ctTaxRate.Value

    End Sub

    Private Sub PrvCheck()

    End Sub
End Class

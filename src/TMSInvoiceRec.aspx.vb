Imports AWSysBase.SysConst
Imports ADODB

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWFinMain
Imports AWFMSMainbase
''' <summary>
''' Code-behind for one invoice record. Page_Load loads or initialises oInvo, copies it into the
''' controls with ShowFrObj, sets which controls are locked and builds the filters for CtlTabExt1.
''' The save button runs DoSave, which copies the controls back with SaveToObj and writes the
''' record.
''' </summary>
Public Class TMSInvoiceRec
    Inherits SysPageBase

#Region "Web Form Designer Generated Code"

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected WithEvents txtInvoiceCode As CustomControls.CtlText

    Protected WithEvents ctInvoiceType As CustomControls.CtlConst

    Protected WithEvents ctStatusInvoiceType As CustomControls.CtlConst

    Protected WithEvents mtLTPersonNo As CustomControls.CtlMT

    Protected WithEvents dtLTDate As CustomControls.CtlDate

    Protected WithEvents mtAccountObjectNo As CustomControls.CtlMT

    Protected WithEvents txtAccountCode As CustomControls.CtlText

    Protected WithEvents dtInvoiceDate As CustomControls.CtlDate

    Protected WithEvents txtObjectName As CustomControls.CtlText

    Protected WithEvents mtDepartmentNo As CustomControls.CtlMT

    Protected WithEvents mtSectionNo As CustomControls.CtlMT

    Protected WithEvents ctCreditDebitType As CustomControls.CtlConst

    Protected WithEvents ctCurrencyType As CustomControls.CtlConst

    Protected WithEvents nmTotalFeeAmount As CustomControls.CtlNumber

    Protected WithEvents txtChkNoteFlowCode As CustomControls.CtlText

    Protected WithEvents txtDRCode As CustomControls.CtlText

    Protected WithEvents txtJOBNO As CustomControls.CtlText

    Protected WithEvents txtInvoSales As CustomControls.CtlText

    Protected WithEvents ctTaxRate As CustomControls.CtlConst

    Protected WithEvents nmOverFeeAmount As CustomControls.CtlNumber

    Protected WithEvents txtTaxCode As CustomControls.CtlText

    Protected WithEvents txtEMail3 As CustomControls.CtlText

    Protected WithEvents txtRMBBankCode As CustomControls.CtlText

    Protected WithEvents txtRMBBankName As CustomControls.CtlText

    Protected WithEvents txtInvoiceNote As CustomControls.CtlText

    Protected WithEvents txtLoadingPortName As CustomControls.CtlText

    Protected WithEvents txtDeliveryPortName As CustomControls.CtlText

    Protected WithEvents txtVessleName As CustomControls.CtlText

    Protected WithEvents txtVoyage As CustomControls.CtlText

    Protected WithEvents dtVoyageDate As CustomControls.CtlDate

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Tab control whose TabPara slots receive the invoice ID and SQL filter fragments. Those
    ''' fragments are built in Page_Load from oInvo's fields.
    ''' </summary>
    Protected WithEvents CtlTabExt1 As CustomControls.CtlTabExt

#End Region
    ''' <summary>
    ''' A fresh instance is created for each request. Each request therefore has to reload the
    ''' record before its flags or fields mean anything.
    ''' </summary>
    Public oInvo As New Tatium.AWFinMain.SvcInvoice
    ''' <summary>
    ''' Taken from the "MainKey" query value. A value of 0 or less sends both Page_Load and DoSave
    ''' down the new-record path.
    ''' </summary>
    Public lMainKey As Integer

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    ''' <summary>
    ''' Order matters here. The record is loaded first, then the lock flags are applied, then the
    ''' tab filters are built from the loaded fields. The group-38 lock at the end runs last, so it
    ''' overrides every earlier unlock.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sqlstr As String
        Dim rs As ADODB.Recordset
        ' The service must be attached before LoadFromDB or SaveToDB is called on oInvo.
        oInvo.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        ' Quotes in the parameter value are doubled so they stay inside the SQL literal. For
        ' example, O'Neil becomes O''Neil.
        sqlstr = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        rs = G_objService.DB_ExecSelectSQL(sqlstr)
        If rs.EOF = False Then
            ' SB_MyVal turns the group number into a number, so only a group of 39 unlocks the
            ' department picker.
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 39 Then
                Me.mtDepartmentNo.Locked = False

            End If
        End If

        ' On a first visit the record is shown in the controls. On a postback the controls keep
        ' their posted values and only oInvo is reloaded.
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oInvo.LoadFromDB(lMainKey) Then
                    ' The date is reset to Now when the stored date is 1900-01-01 or FirstSHFlag
                    ' is 0, and the user is in group "BMS-01" or the parameter is "XX". AndAlso
                    ' keeps rs.Fields from being read when no group row exists.
                    If (oInvo.InvoiceDate = CDate("1900-01-01") Or oInvo.FirstSHFlag = 0) And ((rs.EOF = False AndAlso G_objService.SB_MyTrim(rs.Fields("UserGroupNo").Value) = "BMS-01") Or G_objService.LG_GetParaStr(101) = "XX") Then
                        oInvo.InvoiceDate = Now
                    End If
                    ShowFrObj()
                    ' Type 2 invoices keep their type and currency fixed. The tab filter below
                    ' also depends on the currency.
                    If oInvo.InvoiceType = 2 Then
                        PageLockCtrl(ctInvoiceType)
                        PageLockCtrl(ctCurrencyType)
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
                    Response.Write(oInvo.ErrorMessage)
                End If
            Else
                ' A new record is stamped with maker and latest values from the service
                ' parameters. InnerType 2 matches what SaveToObj always writes.
                oInvo.MakingDate = Now
                oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oInvo.LatestDate = Now
                oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
                oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
                oInvo.SectionNo = G_objService.LG_GetParaStr(111)
                oInvo.InnerType = 2
                ShowFrObj()
            End If
        Else
            ' Reloading keeps the flag checks and the filters below based on stored values rather
            ' than posted ones.
            If lMainKey > 0 Then
                If Not oInvo.LoadFromDB(lMainKey) Then
                    m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
                End If
            End If
        End If
        ' Any nonzero flag locks every control on the page.
        If oInvo.ApplyFlag <> 0 Or oInvo.PrintFlag <> 0 Or oInvo.DeleteFlag <> 0 Or oInvo.ReceiveFlag <> 0 Or oInvo.TransFlag <> 0 Then
            PageLockForm()
        End If
        Dim quryStr As String = ""
        ' Only types 0 and 1 filter by credit/debit type in TabPara(1). Type 2 is filtered by
        ' currency in TabPara(2) instead.
        If oInvo.InvoiceType = 0 Or oInvo.InvoiceType = 1 Then
            quryStr = quryStr + " And SvcAccount.CreditDebitType=" & G_objService.SB_MyVal(oInvo.CreditDebitType)
        End If

        CtlTabExt1.FormPageIndex = 80123
        CtlTabExt1.TabPara(0) = oInvo.InvoiceID
        CtlTabExt1.TabPara(1) = quryStr
        ' TabPara(2) is assembled in pieces. For example, with a department set, CreditDebitType
        ' "1", type 2, currency "USD" and object "A01", it reads: InnerFeetype <> 2,
        ' CreditDebitType='1', CurrencyType='USD', accountType '2' or '4', FeeObjectNo='A01'.
        If oInvo.DepartmentNo = "" Then
            CtlTabExt1.TabPara(2) = " "
        Else
            CtlTabExt1.TabPara(2) = " And SvcAccount.InnerFeetype <> 2 and SvcAccount.CreditDebitType='" & Replace(oInvo.CreditDebitType, "'", "''") & "'  "
        End If

        If oInvo.InvoiceType = 2 Then
            CtlTabExt1.TabPara(2) = CtlTabExt1.TabPara(2) & " and SvcAccount.CurrencyType ='" & Replace(oInvo.CurrencyType, "'", "''") & "'  and (SvcAccount.accountType='2' or SvcAccount.accountType='4') "
        Else
            CtlTabExt1.TabPara(2) = CtlTabExt1.TabPara(2) & "  and  SvcAccount.accountType<>'2'  "
        End If

        ' The fee-object filter is always appended, so with no object selected it matches
        ' FeeObjectNo=''.
        CtlTabExt1.TabPara(2) = CtlTabExt1.TabPara(2) & " And SvcAccount.FeeObjectNo='" & Replace(oInvo.AccountObjectNo, "'", "''") & "'"

        mtAccountObjectNo.SelPara = "AccountObjectNo"

        ' This replaces rs with a fresh group lookup. The checks at the end of Page_Load read this
        ' recordset.
        sqlstr = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        rs = G_objService.DB_ExecSelectSQL(sqlstr)
        If rs.EOF = False Then
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 39 Then
                Me.mtDepartmentNo.Locked = False

            End If
        End If
        ' Fee lines already tied to this invoice fix the object and credit/debit type, because the
        ' tab filters select fee lines by those two fields. For a new record the key is 0.
        Dim strSql = "select * from SvcAccount where SVCACCOUNT.INVOID=" & lMainKey
        Dim rs2 As ADODB.Recordset
        rs2 = G_objService.DB_ExecSelectSQL(strSql)
        If Not rs2.EOF Then
            mtAccountObjectNo.Locked = True
            ctCreditDebitType.Locked = True

        End If

        ' This second check adds SendType and FirstSHFlag to the lock conditions. After locking
        ' the form, it unlocks only specific controls.
        If oInvo.ApplyFlag <> 0 Or oInvo.PrintFlag <> 0 Or oInvo.DeleteFlag <> 0 Or oInvo.TransFlag <> 0 Or oInvo.SendType <> 0 Or oInvo.FirstSHFlag <> 0 Then
            PageLockForm()
            ' An applied invoice with no account code yet can still have that code entered and
            ' saved.
            If oInvo.AccountCode = "" And oInvo.ApplyFlag = 1 Then
                PageUnLockCtrl(txtAccountCode)
                PageUnLockCtrl(BtnSave)
            End If
            ' This is the same condition used at first load to reset the date. Here it reopens the
            ' invoice date and the save button on an otherwise locked form.
            If (oInvo.InvoiceDate = CDate("1900-01-01") Or oInvo.FirstSHFlag = 0) And ((rs.EOF = False AndAlso G_objService.SB_MyTrim(rs.Fields("UserGroupNo").Value) = "BMS-01") Or G_objService.LG_GetParaStr(101) = "XX") Then
                PageUnLockCtrl(dtInvoiceDate)
                PageUnLockCtrl(BtnSave)

            End If
        End If

        PrvCheck()
        ' Group 38 gets a read-only page whatever the flags allowed above.
        If rs.EOF = False Then
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' MainKey is read again instead of relying on Page_Load's value. The edit path loads the
    ''' stored record and overlays the control values. The new path clears oInvo and sets defaults
    ''' before the overlay.
    ''' </summary>
    Private Function DoSave() As Boolean
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        If lMainKey > 0 Then
            oInvo.SetService(G_objService)
            oInvo.ObjStatus = SysObjStatusConstants.LG_EditStatus
            If oInvo.LoadFromDB(lMainKey) Then
                SaveToObj()
                oInvo.LatestDate = Now
                oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
                ' invCode checks the entered account code against other records, excluding this
                ' key. When it returns False, an alert is shown and nothing is saved.
                If oInvo.invCode(txtAccountCode.Value, lMainKey) = False Then
                    Response.Write("<script>alert('发票号重复!');</script>")
                Else
                    If oInvo.SaveToDB Then
                        ' The redirect carries the saved InvoiceID as MainKey, so a new record
                        ' reopens on the edit path.
                        Response.Write("<script>alert('Save Successfully!');window.location.href='" + Request.Url.GetLeftPart(System.UriPartial.Path).ToString + "?MainKey=" & oInvo.InvoiceID & "';</script>")

                    Else
                        m_strErrorMsg = "Save Data Error!" & oInvo.ErrorMessage
                    End If
                End If

            Else
                m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
            End If
        Else
            oInvo.SetService(G_objService)
            ' ClearData discards whatever Page_Load loaded, so only the defaults and control
            ' values reach SaveToDB.
            oInvo.ClearData(False)
            oInvo.ObjStatus = SysObjStatusConstants.LG_NewStatus
            ' SaveToObj later overwrites TaxRate with the control's value, so 1000 does not
            ' survive into the save.
            oInvo.TaxRate = 1000
            ' SaveToObj never writes InvoiceCode, so this generated number is the one that gets
            ' saved.
            oInvo.InvoiceCode = oInvo.FlowNo()
            oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oInvo.MakingDate = Now
            oInvo.ISTMSFlag = 1
            SaveToObj()
            ' -1 stands for "no existing record" in the duplicate check, since a new invoice has
            ' no key yet.
            If oInvo.invCode(txtAccountCode.Value, -1) = False Then
                Response.Write("<script>alert('发票号重复!');</script>")
            Else
                If oInvo.SaveToDB() = False Then
                    m_strErrorMsg = "Save Data Error!" & oInvo.ErrorMessage
                Else
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" + Request.Url.GetLeftPart(System.UriPartial.Path).ToString + "?MainKey=" & oInvo.InvoiceID & "';</script>")
                End If
            End If

        End If
    End Function
    ''' <summary>
    ''' Copies oInvo into the controls. The bank and tax fields come from the invoice when it has a
    ''' TaxCode, and otherwise from the MTObject row of the selected object.
    ''' </summary>
    Private Sub ShowFrObj()

        Me.txtInvoiceCode.Value = oInvo.InvoiceCode
        Me.ctInvoiceType.Value = oInvo.InvoiceType
        Me.mtLTPersonNo.Value = oInvo.LatestPersonNo
        Me.dtLTDate.Value = oInvo.LatestDate
        Me.mtAccountObjectNo.Value = oInvo.AccountObjectNo
        Me.txtAccountCode.Value = oInvo.AccountCode
        Me.dtInvoiceDate.Value = oInvo.InvoiceDate
        Me.txtObjectName.Value = oInvo.ObjectName
        Me.mtDepartmentNo.Value = oInvo.DepartmentNo
        Me.txtInvoSales.Value = oInvo.InvoSales
        Me.ctCreditDebitType.Value = oInvo.CreditDebitType
        Me.ctCurrencyType.Value = oInvo.CurrencyType
        Me.nmTotalFeeAmount.Value = oInvo.TotalFeeAmount
        Me.txtDRCode.Value = oInvo.DRCode
        Me.txtVessleName.Value = oInvo.VessleName
        Me.txtVoyage.Value = oInvo.Voyage
        Me.dtVoyageDate.Value = oInvo.VoyageDate
        Me.txtJOBNO.Value = oInvo.JOBNO
        Me.txtInvoiceNote.Value = oInvo.InvoiceNote
        Me.txtLoadingPortName.Value = oInvo.LoadingPortName
        Me.txtDeliveryPortName.Value = oInvo.DeliveryPortName
        Me.mtSectionNo.Value = oInvo.SectionNo
        Me.ctTaxRate.Value = oInvo.TaxRate
        Me.nmOverFeeAmount.Value = oInvo.OverFeeAmount
        Dim taxcode, taxadd, bankcode, bankname As String
        bankname = ""
        taxcode = ""
        taxadd = ""
        bankcode = ""
        If oInvo.TaxCode <> "" Then
            Me.txtTaxCode.Value = oInvo.TaxCode
            Me.txtEMail3.Value = oInvo.TaxAddress
            Me.txtRMBBankCode.Value = oInvo.RMBBankCode
            Me.txtRMBBankName.Value = oInvo.RMBBankName
        Else
            If Me.mtAccountObjectNo.Value <> "" Then
                ' EMail3 from MTObject fills the field that SaveToObj stores as TaxAddress. If no
                ' row matches, those four fields are left as they are.
                Dim sqlstr2 = " select * from MTObject where ObjectNo ='" & Replace(Me.mtAccountObjectNo.Value, "'", "''") & "' "
                Dim rs As ADODB.Recordset
                rs = G_objService.DB_ExecSelectSQL(sqlstr2)
                If rs.EOF = False Then
                    taxcode = G_objService.SB_MyTrim(rs.Fields("TaxCode").Value)
                    taxadd = G_objService.SB_MyTrim(rs.Fields("EMail3").Value)
                    bankname = G_objService.SB_MyTrim(rs.Fields("RMBBankName").Value)
                    bankcode = G_objService.SB_MyTrim(rs.Fields("RMBBankCode").Value)
                    Me.txtTaxCode.Value = taxcode
                    Me.txtEMail3.Value = taxadd
                    Me.txtRMBBankCode.Value = bankcode
                    Me.txtRMBBankName.Value = bankname
                End If
            End If

        End If
        Me.txtChkNoteFlowCode.Value = oInvo.ChkNoteFlowCode
    End Sub
    ''' <summary>
    ''' Copies the controls into oInvo. InvoiceCode, TotalFeeAmount and OverFeeAmount are not
    ''' written, so they keep their loaded or initial values. InnerType is always forced to 2.
    ''' </summary>
    Private Sub SaveToObj()
        oInvo.InvoiceType = Me.ctInvoiceType.Value
        oInvo.LatestPersonNo = Me.mtLTPersonNo.Value
        oInvo.LatestDate = Me.dtLTDate.Value
        oInvo.AccountObjectNo = Me.mtAccountObjectNo.Value
        oInvo.AccountCode = Me.txtAccountCode.Value
        oInvo.InvoiceDate = Me.dtInvoiceDate.Value
        oInvo.ObjectName = Me.txtObjectName.Value
        oInvo.DepartmentNo = Me.mtDepartmentNo.Value
        oInvo.InvoSales = Me.txtInvoSales.Value
        oInvo.CreditDebitType = Me.ctCreditDebitType.Value
        oInvo.CurrencyType = Me.ctCurrencyType.Value
        oInvo.DRCode = Me.txtDRCode.Value
        oInvo.VessleName = Me.txtVessleName.Value
        oInvo.Voyage = Me.txtVoyage.Value
        oInvo.VoyageDate = Me.dtVoyageDate.Value
        oInvo.JOBNO = Me.txtJOBNO.Value
        oInvo.InvoiceNote = Me.txtInvoiceNote.Value
        oInvo.LoadingPortName = Me.txtLoadingPortName.Value
        oInvo.DeliveryPortName = Me.txtDeliveryPortName.Value
        oInvo.InnerType = 2
        oInvo.TaxRate = Me.ctTaxRate.Value
        oInvo.SectionNo = Me.mtSectionNo.Value
        oInvo.ChkNoteFlowCode = Me.txtChkNoteFlowCode.Value
        oInvo.TaxCode = Me.txtTaxCode.Value
        oInvo.TaxAddress = Me.txtEMail3.Value
        oInvo.RMBBankCode = Me.txtRMBBankCode.Value
        oInvo.RMBBankName = Me.txtRMBBankName.Value

    End Sub

    ''' <summary>
    ''' The body is empty, so the call from Page_Load has no effect on locking.
    ''' </summary>
    Private Sub PrvCheck()


    End Sub

End Class

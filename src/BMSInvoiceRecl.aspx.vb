''' <summary>
''' Code-behind for a web page that shows and edits one invoice held in the SvcInvoice object oInvo.
''' On a first request, Page_Load either loads the invoice named by the MainKey query value or fills
''' defaults for a new one, then copies it into the controls through ShowFrObj. After that it uses
''' the invoice's flags and the user's group to lock controls, and it builds the filter strings and
''' the hidden-tab list passed to CtlTabExt1. Saving runs the other way: DoSave reloads or starts
''' the invoice, SaveToObj copies the control values back, SaveToDB stores them, and a script alert
''' redirects to the page with the invoice key. The state the methods share is oInvo, lMainKey and
''' MatchIndex.
''' </summary>
Public Class BMSInvoiceRecl
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ISFMSFlag As System.Web.UI.WebControls.CheckBox
    Protected WithEvents ISWMSFlag As System.Web.UI.WebControls.CheckBox
    Protected WithEvents ISTMSFlag As System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtInvoiceCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctInvoiceType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctStatusInvoiceType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctInvoiceSpecies As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctInteriorInvoiceType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtAccountObjectNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtLTPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLTDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtAccountCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtInvoiceDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtObjectName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtDepartmentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtSectionNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctCreditDebitType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctCurrencyType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmTotalFeeAmount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtChkNoteFlowCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtDRCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtJOBNO As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtInvoSales As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctTaxRate As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmOverFeeAmount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents MTswh As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtTaxCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEMail3 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRMBBankCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRMBBankName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtInvoiceNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctCumulativesum As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtLoadingPortName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtDeliveryPortName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtVessleName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtVoyage As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtVoyageDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents CtlTabExt1 As AWWebSvrCtl.CustomControls.CtlTabExt
    Protected WithEvents Btnfrish As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' A new instance is made for every request, and Page_Load only loads it on the first request.
    ''' On postback, the flag checks later in Page_Load therefore read the values of a freshly
    ''' constructed object until DoSave loads the record.
    ''' </summary>
    Public oInvo As New Tatium.AWFinMain.SvcInvoice()
    ''' <summary>
    ''' This starts as the MatchIndex query value. After a load attempt it is replaced by
    ''' oInvo.CreditDebitType, and only the values 1 and 0 pick a tab setup in Page_Load.
    ''' </summary>
    Public MatchIndex As Integer
    ''' <summary>
    ''' A value above 0 means an existing invoice; anything else is handled as a new one.
    ''' </summary>
    Public lMainKey As Integer
    ''' <summary>
    ''' A comma-separated list of tab ids, built in Page_Load and handed to CtlTabExt1.TabInvisible.
    ''' </summary>
    Dim strTabInvisible As String = ""

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        ' イベントの初期化
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ページロードイベント
        oInvo.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        MatchIndex = G_objService.SB_MyVal(Request.Item("MatchIndex"))
        '用户组权限
        Dim strSQLPrv As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        ' This first row of the user's group is read again further down: group 39 unlocks the
        ' department, "BMS-01" drives the date default, and group 38 locks the whole form at the
        ' end.
        Dim rsPayable As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQLPrv)
        If rsPayable.EOF = False Then
            If G_objService.SB_MyVal(rsPayable.Fields("UserGroupNo").Value) = 39 Then
                Me.mtDepartmentNo.Locked = False
            End If
        End If

        If Me.IsPostBack = False Then
            If lMainKey > 0 Then
                If oInvo.LoadFromDB(lMainKey) Then
                    ' The AndAlso keeps the field read from running on an empty recordset. The
                    ' plain And and Or operators still evaluate both sides of every other test.
                    If (oInvo.InvoiceDate = "1900-01-01" Or oInvo.FirstSHFlag = 0) And ((rsPayable.EOF = False AndAlso G_objService.SB_MyTrim(rsPayable.Fields("UserGroupNo").Value) = "BMS-01") Or G_objService.LG_GetParaStr(101) = "XX") Then
                        oInvo.InvoiceDate = Now
                    End If

                    ' This comes after the date replacement, so the control shows the new date.
                    ShowFrObj()
                    ' Limits the MTswh picker to the invoice's account object. The quotes are
                    ' doubled so the value stays inside the SQL literal.
                    MTswh.AttSQL = "  and objectNo ='" & Replace(oInvo.AccountObjectNo, "'", "''") & "'"
                    If oInvo.InvoiceType = 2 Then
                        PageLockCtrl(Me.ctInvoiceType)
                        PageLockCtrl(Me.ctCurrencyType)
                    End If
                Else
                    ' The message is HTML-encoded before it is written into the page.
                    m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
                    Response.Write(Server.HtmlEncode(oInvo.ErrorMessage))
                End If
                ' This runs even when the load failed, so the tab setup follows the record's
                ' credit/debit type and not the query value.
                MatchIndex = oInvo.CreditDebitType
            Else
                oInvo.MakingDate = Now
                oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oInvo.LatestDate = Now
                oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
                oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
                oInvo.SectionNo = G_objService.LG_GetParaStr(111)
                ' The new-invoice branch leaves MatchIndex at its query value, so the tab setup
                ' below follows the URL.
                oInvo.InnerType = 2
                oInvo.CreditDebitType = 1
                ShowFrObj()
            End If
        Else
        End If

        ' ReceiveFlag is tested on its own truth value, while the other flags are compared with 0.
        If (oInvo.ApplyFlag <> 0 Or oInvo.DeleteFlag <> 0) Or oInvo.ReceiveFlag Or oInvo.TransFlag <> 0 Then
            PageLockForm()
        End If
        Dim strAttSQL As String = ""
        ' The credit/debit filter is only built for invoice types 0 and 1; for other types
        ' TabPara(1) gets an empty string.
        If oInvo.InvoiceType = 0 Or oInvo.InvoiceType = 1 Then
            strAttSQL = strAttSQL & " And SvcAccount.CreditDebitType=" & oInvo.CreditDebitType

        End If
        ' The two branches differ only in the value given to ctCreditDebitType. For example,
        ' MatchIndex 1 with ISFMSFlag 0, ISWMSFlag 1 and ISTMSFlag 0 gives "481,485,482". A
        ' MatchIndex other than 0 or 1 leaves the tab control unchanged.
        If Me.MatchIndex = 1 Then
            strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "481", ",481")
            If oInvo.ISFMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "485", ",485")

            End If
            If oInvo.ISWMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "484", ",484")

            End If
            If oInvo.ISTMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "482", ",482")

            End If
            CtlTabExt1.FormPageIndex = 5005
            CtlTabExt1.TabInvisible = Me.strTabInvisible
            Me.ctCreditDebitType.Value = 1
        ElseIf Me.MatchIndex = 0 Then
            strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "481", ",481")
            If oInvo.ISFMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "485", ",485")

            End If
            If oInvo.ISWMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "484", ",484")

            End If
            If oInvo.ISTMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "482", ",482")

            End If
            CtlTabExt1.FormPageIndex = 5005
            CtlTabExt1.TabInvisible = Me.strTabInvisible
            Me.ctCreditDebitType.Value = 0
        End If
        Me.CtlTabExt1.TabPara(0) = oInvo.InvoiceID
        '获取客户及下属客户的CODE
        Dim strSQL1 As String = "select  a.ObjectNo from MTObject a left join MTObject b on a.AffiliatedNo=b.ObjectNo  where (a.AffiliatedNo='" & Replace(oInvo.AccountObjectNo, "'", "''") & "' or a.ObjectNo='" & Replace(oInvo.AccountObjectNo, "'", "''") & "') "

        Dim tblobject1 As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL1)
        Dim object1Com As String = ""
        Dim Icount As Integer
        ' Builds a quoted, comma-separated list: rows A and B give "'A','B'". An empty table
        ' leaves the list as "".
        For Icount = 0 To tblobject1.Rows.Count - 1
            If Icount = tblobject1.Rows.Count - 1 Then
                object1Com = object1Com & "'" & tblobject1.Rows(Icount).Item("ObjectNo").ToString & "'"
            Else
                object1Com = object1Com & "'" & tblobject1.Rows(Icount).Item("ObjectNo").ToString & "',"
            End If
        Next
        Me.CtlTabExt1.TabPara(1) = strAttSQL

        ' An empty department yields a single space, so the clauses appended below still start
        ' from a string. For example, department "D1" with CreditDebitType 0 gives " And
        ' SvcAccount.DepartmentNo='D1' And SvcAccount.InnerFeetype <> 2 and
        ' SvcAccount.CreditDebitType='0'  ".
        If oInvo.DepartmentNo = "" Then
            Me.CtlTabExt1.TabPara(2) = " "

        Else
            Me.CtlTabExt1.TabPara(2) = " And SvcAccount.DepartmentNo='" & Replace(oInvo.DepartmentNo, "'", "''") & "' And SvcAccount.InnerFeetype <> 2" & " and SvcAccount.CreditDebitType='" & CType(oInvo.CreditDebitType, String) & "'  "

        End If
        ' Type 2 invoices only admit account rows in the same currency with accountType 2 or 4.
        ' All other types exclude accountType 2.
        If oInvo.InvoiceType = 2 Then
            Me.CtlTabExt1.TabPara(2) = Me.CtlTabExt1.TabPara(2) & " and SvcAccount.CurrencyType ='" & CType(oInvo.CurrencyType, String) & "'  and (SvcAccount.accountType='2' or SvcAccount.accountType='4') "
        Else
            Me.CtlTabExt1.TabPara(2) = Me.CtlTabExt1.TabPara(2) & "  and  SvcAccount.accountType<>'2'  "
        End If
        Me.mtAccountObjectNo.SelPara = "AccountObjectNo"
        Me.MTswh.SelPara = "SWH"
        ' lMainKey is an Integer, so it is concatenated without quoting. For a new invoice it is 0
        ' or less.
        Dim stSQL As String = "select * from SvcAccount where SVCACCOUNT.INVOID=" & lMainKey
        Dim recordset As ADODB.Recordset = G_objService.DB_ExecSelectSQL(stSQL)
        ' When account rows already point at this invoice, the account object and credit/debit
        ' type can no longer be changed.
        If recordset.EOF = False Then
            Me.mtAccountObjectNo.Locked = True
            Me.ctCreditDebitType.Locked = True
        End If
        ' This check adds SendType and FirstSHFlag to the flags tested earlier, so PageLockForm
        ' can run twice.
        If (oInvo.ApplyFlag <> 0 Or oInvo.DeleteFlag <> 0 Or oInvo.TransFlag <> 0 Or oInvo.SendType <> 0) Or (oInvo.FirstSHFlag <> 0) Then
            PageLockForm()
        End If
        ' These two settings come after the lock calls above, so they override what those calls
        ' set on these controls. The group-38 PageLockForm below still runs after them.
        Me.MTswh.Locked = False
        Me.ctCreditDebitType.Locked = True
        PrvCheck()
        If rsPayable.EOF = False Then
            If G_objService.SB_MyVal(rsPayable.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' The local oInvo hides the page field. FirstInvSH acts on this local copy, while DoSave loads
    ''' the field's own copy from the database.
    ''' </summary>
    Private Sub Btnfrish_ServerClick(sender As Object, e As EventArgs) Handles Btnfrish.ServerClick
        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        If lMainKey > 0 Then
            Dim oInvo As New Tatium.AWFinMain.SvcInvoice()
            oInvo.SetService(G_objService)
            If oInvo.FirstInvSH(lMainKey, 1) Then

                ' DoSave may write its own alert-and-redirect script before the one written here.
                DoSave()
                Response.Write("<script>alert('更新审核状态成功!');" & "window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & CType(oInvo.InvoiceID, String) & "&MatchIndex=" & CType(G_objService.SB_MyVal(Request.Item("MatchIndex")), String) & "';</script>")
            Else
                ' JavaScriptStringEncode escapes the error text so it fits inside the quoted alert
                ' argument.
                Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(oInvo.ErrorMessage) & "');" & "window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & CType(oInvo.InvoiceID, String) & "&MatchIndex=" & CType(G_objService.SB_MyVal(Request.Item("MatchIndex")), String) & "';</script>")
            End If
        Else
            ' Without a valid key, the redirect drops MainKey and keeps only MatchIndex.
            Response.Write("<script>alert('更至审核状态失败，非有效数据，请检查!');" & "window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MatchIndex=" & CType(G_objService.SB_MyVal(Request.Item("MatchIndex")), String) & "';</script>")

        End If
    End Sub

    Private Function DoSave() As Boolean
        ' The key is read again from the request because this runs from the button handlers.
        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        If lMainKey > 0 Then
            oInvo.SetService(G_objService)
            ' ObjStatus is set before LoadFromDB. The record is then reloaded so that SaveToObj
            ' overwrites a fresh database copy with the posted control values.
            oInvo.ObjStatus = 2
            If oInvo.LoadFromDB(lMainKey) Then

                SaveToObj()
                ' These two lines run after SaveToObj, so they replace the latest date and person
                ' it copied from dtLTDate and mtLTPersonNo.
                oInvo.LatestDate = Now

                oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
                ' The redirect passes CreditDebitType as MatchIndex, which matches what Page_Load
                ' derives after a load. If LoadFromDB fails, nothing is saved and no message is
                ' set.
                If oInvo.SaveToDB() Then
                    Response.Write("<script>alert('Save Successfully!');" & "window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & CType(oInvo.InvoiceID, String) & " &MatchIndex=" & CType(oInvo.CreditDebitType, String) & "';</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oInvo.ErrorMessage
                End If

            End If
        Else
            oInvo.SetService(G_objService)
            ' ClearData(False) resets the object before the new-record fields are filled.
            oInvo.ClearData(False)
            oInvo.ObjStatus = 0
            ' SaveToObj runs later and copies ctTaxRate over this value.
            oInvo.TaxRate = 1000
            oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oInvo.MakingDate = Now

            ' The flow number is assigned before SaveToObj, which never touches InvoiceCode, so
            ' the number is kept.
            oInvo.InvoiceCode = oInvo.FlowNo()

            SaveToObj()
            ' SaveToObj does not copy the credit/debit type, so it is taken from the control here.
            ' New records saved here get InnerType 3, while Page_Load's defaults use 2.
            oInvo.CreditDebitType = Me.ctCreditDebitType.Value
            oInvo.InnerType = 3
            If oInvo.SaveToDB() = False Then
                m_strErrorMsg = "Save Data Error!" & oInvo.ErrorMessage
            Else
                Response.Write("<script>alert('Save Successfully!');" & "window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & CType(oInvo.InvoiceID, String) & " &MatchIndex=" & CType(oInvo.CreditDebitType, String) & "';</script>")
            End If
        End If


    End Function

    Private Sub ShowFrObj()

        ' Only the value 1 checks a box; any other value leaves it unchecked.
        Me.ISFMSFlag.Checked = IIf(oInvo.ISFMSFlag = 1, True, False)
        Me.ISWMSFlag.Checked = IIf(oInvo.ISWMSFlag = 1, True, False)
        Me.ISTMSFlag.Checked = IIf(oInvo.ISTMSFlag = 1, True, False)
        Me.txtInvoiceCode.Value = oInvo.InvoiceCode
        Me.ctInvoiceType.Value = oInvo.InvoiceType
        Me.mtLTPersonNo.Value = oInvo.LatestPersonNo
        Me.dtLTDate.Value = oInvo.LatestDate
        Me.mtAccountObjectNo.Value = oInvo.AccountObjectNo
        Me.ctInteriorInvoiceType.Value = oInvo.InteriorInvoiceType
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
        Me.ctInvoiceSpecies.Value = oInvo.InvoiceSpecies
        '初始显示
        Dim TBankAccount As String = ""
        Dim TCode As String = ""
        Dim Taxaddress As String = ""
        Dim TMBBankAccount As String = ""
        ' Tax details stored on the invoice take priority. Otherwise they are filled from the
        ' MTObject row of the account object. An empty account or a missing row leaves the four
        ' fields unchanged.
        If oInvo.TaxCode <> "" Then
            Me.txtTaxCode.Value = oInvo.TaxCode
            Me.txtEMail3.Value = oInvo.TaxAddress
            Me.txtRMBBankCode.Value = oInvo.RMBBankCode
            Me.txtRMBBankName.Value = oInvo.RMBBankName
        Else
            If mtAccountObjectNo.Value <> "" Then
                Dim stSQL1 As String = " select * from MTObject where ObjectNo ='" & Replace(mtAccountObjectNo.Value, "'", "''") & "' "
                Dim rsClient1 As ADODB.Recordset = G_objService.DB_ExecSelectSQL(stSQL1)
                If rsClient1.EOF = False Then
                    TCode = G_objService.SB_MyTrim(rsClient1.Fields("TaxCode").Value)
                    ' The MTObject column EMail3 feeds txtEMail3, which SaveToObj stores as
                    ' TaxAddress.
                    Taxaddress = G_objService.SB_MyTrim(rsClient1.Fields("EMail3").Value)
                    TBankAccount = G_objService.SB_MyTrim(rsClient1.Fields("RMBBankName").Value)
                    TMBBankAccount = G_objService.SB_MyTrim(rsClient1.Fields("RMBBankCode").Value)
                    Me.txtTaxCode.Value = TCode
                    Me.txtEMail3.Value = Taxaddress
                    Me.txtRMBBankCode.Value = TMBBankAccount
                    Me.txtRMBBankName.Value = TBankAccount

                End If
            End If

        End If
        Me.txtChkNoteFlowCode.Value = oInvo.ChkNoteFlowCode
        Me.ctCumulativesum.Value = oInvo.Cumulativesum

    End Sub

    Private Sub SaveToObj()

        ' Booleans go back as 1 or 0, the values ShowFrObj tests for. InvoiceCode,
        ' CreditDebitType, TotalFeeAmount and OverFeeAmount are shown by ShowFrObj but not copied
        ' here, so oInvo keeps whatever values it already holds for them.
        oInvo.ISFMSFlag = IIf(ISFMSFlag.Checked, 1, 0)
        oInvo.ISWMSFlag = IIf(ISWMSFlag.Checked, 1, 0)
        oInvo.ISTMSFlag = IIf(ISTMSFlag.Checked, 1, 0)
        oInvo.InvoiceType = Me.ctInvoiceType.Value
        oInvo.LatestPersonNo = Me.mtLTPersonNo.Value
        oInvo.LatestDate = Me.dtLTDate.Value
        oInvo.AccountObjectNo = Me.mtAccountObjectNo.Value
        oInvo.InteriorInvoiceType = Me.ctInteriorInvoiceType.Value
        oInvo.ObjectName = Me.txtObjectName.Value
        oInvo.DepartmentNo = Me.mtDepartmentNo.Value
        oInvo.InvoSales = Me.txtInvoSales.Value
        oInvo.CurrencyType = Me.ctCurrencyType.Value
        oInvo.DRCode = Me.txtDRCode.Value
        oInvo.VessleName = Me.txtVessleName.Value
        oInvo.Voyage = Me.txtVoyage.Value
        oInvo.VoyageDate = Me.dtVoyageDate.Value
        oInvo.JOBNO = Me.txtJOBNO.Value
        oInvo.InvoiceNote = Me.txtInvoiceNote.Value
        oInvo.LoadingPortName = Me.txtLoadingPortName.Value
        oInvo.DeliveryPortName = Me.txtDeliveryPortName.Value
        oInvo.TaxRate = Me.ctTaxRate.Value
        oInvo.SectionNo = Me.mtSectionNo.Value
        oInvo.InvoiceSpecies = Me.ctInvoiceSpecies.Value
        oInvo.ChkNoteFlowCode = Me.txtChkNoteFlowCode.Value
        oInvo.TaxCode = Me.txtTaxCode.Value
        oInvo.TaxAddress = Me.txtEMail3.Value
        oInvo.RMBBankCode = Me.txtRMBBankCode.Value
        oInvo.RMBBankName = Me.txtRMBBankName.Value
        oInvo.Cumulativesum = Me.ctCumulativesum.Value

    End Sub

    Private Sub PrvCheck()

    End Sub

End Class

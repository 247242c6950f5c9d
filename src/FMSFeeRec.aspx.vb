Imports AWSysBase.SysConst
Imports Fennoza
Imports Fennoza.AWFinMain
Imports Tatium.AWSysPrevlige
Imports AWwebSvrCtl
Imports System.Math
Imports System.Web
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Web.UI
Imports AWFMSMain

''' <summary>
''' Holds the fee page's controls, the fee object being edited (oFinFee), the bill record loaded
''' from HBillID (oHBill) and an employee loader; request values read in Page_Load stay in the
''' fields for the rest of the request.
''' </summary>
Public Class FMSFeeRec
    Inherits SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents mtFeeObjectNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtFeeMakingDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtFeeTypeNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctAccountType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtFeeMakingPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctCreditDebitType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctTaxRateType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtDepartmentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents nmUnitPrice As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmUnit As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmTotalFeeAmount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctCurrencyType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmExchangeRate As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctInnerFeeType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtCostcenter As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtCostBranchNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctExternalAuthority As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtOrderFeeNote As AWWebSvrCtl.CustomControls.CtlText

    ''' <summary>
    ''' oFinFee carries two sub-records: the form edits Obj_Acc, while Obj_Fee only receives the
    ''' Latest* stamps, HBillID and the OrderFeeID that is read after saving.
    ''' </summary>
    Public oFinFee As New FinFee
    Public oHBill As New AWFMSMain.SvcCBPartBill
    Public omte As New MTEmployee
    ''' <summary>
    ''' Fee key from the query string; zero or less means a new fee, both in Page_Load and in
    ''' DoSave.
    ''' </summary>
    Public lMainKey As Integer
    Public lHBillID As Integer
    Public dtETD As DateTime
    ''' <summary>
    ''' lCreditDebitType and lAccountType come from the query string and are only used to seed a new
    ''' fee.
    ''' </summary>
    Private lCreditDebitType As Integer
    Private lAccountType As Integer

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此调用是 Web 窗体设计器所必需的。
        InitializeComponent()

        '在此处放置任何初始化代码
    End Sub

    '注意: 以下过程是 Web 窗体设计器所必需的
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

#Region "Web 窗体设计器生成的代码"

    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' Page_Load runs on every request before BtnSave_ServerClick, so the lMainKey set here is the
    ''' key DoSave works with.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))
        lAccountType = G_objService.SB_MyVal(Request("AccountType"))
        lHBillID = G_objService.SB_MyVal(Request("HBillID"))
        oFinFee.SetService(G_objService)
        oHBill.SetService(G_objService)
        omte.SetService(G_objService)
        ' The bill is loaded on every request, postbacks included, because the new-fee defaults
        ' and dtETD below read from it.
        oHBill.LoadFromDB(lHBillID)
        ' Controls are filled only on the first request; on postback they keep the values the
        ' browser posted, which SaveToObj later copies.
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oFinFee.LoadFromDB(lMainKey) Then
                    ' On the edit path lHBillID follows the fee's own record instead of the query
                    ' string.
                    lHBillID = oFinFee.Obj_Acc.HBillID
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oFinFee.ErrorMessage
                    Response.Write(oFinFee.ErrorMessage)
                End If
                '非制单人掌握的检查
                If G_objService.LG_GetParaStr(101) <> Me.oFinFee.Obj_Acc.MakingPersonNo And G_objService.LG_GetParaStr(101) <> "SJS001" Then '财务柜台可以修改，让他们改错的时候方便
                    Me.PageLockForm()
                End If
            Else

                ' New-fee defaults: ExternalAuthority 1, making date now, maker and department
                ' from parameters 101 and 100, cost branch from the bill's department, and
                ' exchange rate 1.
                oFinFee.Obj_Acc.ExternalAuthority = 1
                oFinFee.Obj_Acc.MakingDate = Now
                oFinFee.Obj_Acc.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)
                omte.LoadFromDB(G_objService.LG_GetParaStr(101))
                oFinFee.Obj_Acc.CreditDebitType = lCreditDebitType
                oFinFee.Obj_Acc.CostBranchNo = oHBill.Obj_HBill.DepartmentNo
                oFinFee.Obj_Acc.AccountType = lAccountType
                oFinFee.Obj_Acc.ExchangeRate = 1
                ' Only CreditDebitType 1 prefills the fee object with the bill's customer number;
                ' other types leave it unset.
                If lCreditDebitType = 1 Then
                    oFinFee.Obj_Acc.FeeObjectNo = oHBill.Obj_Customer.CustomerNo
                End If
                Me.ShowFrObj()
            End If
        Else

        End If
        ' AccountType 3 locks only the account type control, while a nonzero InnerFeeType locks
        ' the whole form; DoSave also refuses to save such fees.
        If oFinFee.Obj_Acc.AccountType = 3 Then
            Me.ctAccountType.Locked = True
        End If
        If oFinFee.Obj_Acc.InnerFeeType <> 0 Then '费用类型
            Me.PageLockForm()
        End If
        m_lInputChkIdx = 5007
        Me.PrvCheck() '权限验证

        dtETD = oHBill.Obj_HBill.ETDDate   '20170703

        ' Client-side handlers: each keyup in price or unit calls calculate(), and a currency
        ' change calls GetExchRate(). SaveToObj stores TotalFeeAmount and ExchangeRate as posted,
        ' so these scripts are where the values get set.
        nmUnitPrice.AttEvents = "onkeyup|calculate()"  '20200615
        nmUnit.AttEvents = "onkeyup|calculate()"  '20200615
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"

        '----20230859-----
        mtDepartmentNo.SelPara = "DepartmentNo"
        ' Single quotes in the user number are doubled, so the value stays one SQL string literal.
        Dim strSql As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim moDR As ADODB.Recordset
        moDR = G_objService.DB_ExecSelectSQL(strSql, False)
        If Not moDR.EOF Then
            ' Only the first returned row is checked, so a user in several groups unlocks the
            ' department field only if group 29 comes back first.
            If G_objService.SB_MyVal(moDR.Fields("UserGroupNo").Value) = 29 Then
                mtDepartmentNo.Locked = False
            End If
        End If

        '-----------20230859---end----
        If oFinFee.Obj_Acc.CheckFlag Or oFinFee.Obj_Acc.PayFlag Or oFinFee.Obj_Acc.PrintFlag Or oFinFee.Obj_Acc.OverFlag Or oFinFee.Obj_Acc.FinOverFlag Or oFinFee.Obj_Acc.FinCloseFlag Or oFinFee.Obj_Acc.ConfirmFlag Then
            Me.PageLockForm()
        End If
    End Sub

    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' Repeats the Page_Load permission and state checks against a fresh database load, because the
    ''' record may have changed since the page was shown. It writes an alert script and returns
    ''' False at each rejection.
    ''' </summary>
    Private Function DoSave() As Boolean
        ' Re-read from the request, which replaces the value Page_Load took from the fee record on
        ' the edit path.
        lHBillID = G_objService.SB_MyVal(Request("HBillID"))

        '2023.01.05新增，分单删除时控制不能添加费用
        Dim objHBill As New AWFMSMain.SvcHBill
        objHBill.SetService(G_objService)
        objHBill.LoadFromDB(lHBillID)
        ' DeleteFlag 1 blocks both adding a new fee and editing an existing one.
        If objHBill.DeleteFlag = 1 Then
            Response.Write("<script>alert('该分单已被人删除，无法添加费用！');</script>")
            Return False
        End If

        If lMainKey > 0 Then
            oFinFee.SetService(G_objService)
            If oFinFee.LoadFromDB(lMainKey) = True Then
                If G_objService.LG_GetParaStr(101) <> Me.oFinFee.Obj_Acc.MakingPersonNo And G_objService.LG_GetParaStr(101) <> "SJS001" Then
                    Response.Write("<script>alert('非制单人，无法修改！');</script>")
                    Return False
                End If
                If oFinFee.Obj_Acc.InnerFeeType <> 0 Then
                    Response.Write("<script>alert('该费用无法修改！');</script>")
                    Return False
                End If
                If oFinFee.Obj_Acc.CheckFlag Or oFinFee.Obj_Acc.PayFlag Or oFinFee.Obj_Acc.PrintFlag Or oFinFee.Obj_Acc.OverFlag Or oFinFee.Obj_Acc.FinOverFlag Or oFinFee.Obj_Acc.FinCloseFlag Or oFinFee.Obj_Acc.ConfirmFlag Then
                    Response.Write("<script>alert('该费用已处理，无法修改！');</script>")
                    Return False
                End If
                ' SaveToObj runs after the reload, so posted control values overlay the stored
                ' record; fields that are not on the form keep their database values.
                Me.SaveToObj()
                oFinFee.Obj_Fee.LatestDate = Now
                oFinFee.Obj_Fee.LatestPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.LatestDate = Now
                oFinFee.Obj_Acc.LatestPersonNo = G_objService.LG_GetParaStr(101)
                '----20201105-----
                If oFinFee.Obj_Acc.LockFeeDate <> CDate("1900-01-01") Then
                    Response.Write("<script>alert('已锁费，无法修改！');</script>")
                    Return False
                End If
                '-----------20201105--end----

                If oFinFee.SaveToDB() = False Then
                    m_strErrorMsg = "Save Data Error!" & oFinFee.ErrorMessage
                    ' The message is JavaScript-encoded so quotes or line breaks in ErrorMessage
                    ' cannot break the alert script.
                    Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) & "')</script>")
                Else
                    ' Receives the saved fee's OrderFeeID as a string.
                    PageAfterSaveInit(CStr(oFinFee.Obj_Fee.OrderFeeID), "", 0)
                End If
            End If
        Else
            oFinFee.SetService(G_objService)
            ' The object is cleared and marked ObjAddNew before the form values are copied in, so
            ' SaveToDB treats it as a new record.
            oFinFee.ClearData()
            oFinFee.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.ObjAddNew
            Me.SaveToObj()
            ' SaveToObj never sets HBillID, so both sub-records get it here from the request
            ' value; new fees get no Latest* stamps.
            oFinFee.Obj_Fee.HBillID = lHBillID
            oFinFee.Obj_Acc.HBillID = lHBillID
            If oFinFee.SaveToDB() = False Then
                m_strErrorMsg = "Save Data Error!" & oFinFee.ErrorMessage
                Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) & "')</script>")
            Else
                PageAfterSaveInit(CStr(oFinFee.Obj_Fee.OrderFeeID), "", 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' ShowFrObj and SaveToObj map the same 18 Obj_Acc fields in opposite directions; adding a form
    ''' field requires changing both.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.mtFeeObjectNo.Value = oFinFee.Obj_Acc.FeeObjectNo
        Me.dtFeeMakingDate.Value = oFinFee.Obj_Acc.MakingDate
        Me.mtFeeTypeNo.Value = oFinFee.Obj_Acc.FeeTypeNo
        Me.ctAccountType.Value = oFinFee.Obj_Acc.AccountType
        Me.mtFeeMakingPersonNo.Value = oFinFee.Obj_Acc.MakingPersonNo
        Me.ctCreditDebitType.Value = oFinFee.Obj_Acc.CreditDebitType
        Me.ctTaxRateType.Value = oFinFee.Obj_Acc.TaxRateType
        Me.nmUnitPrice.Value = oFinFee.Obj_Acc.UnitPrice
        Me.nmUnit.Value = oFinFee.Obj_Acc.Unit
        Me.nmTotalFeeAmount.Value = oFinFee.Obj_Acc.TotalFeeAmount
        Me.ctCurrencyType.Value = oFinFee.Obj_Acc.CurrencyType
        Me.nmExchangeRate.Value = oFinFee.Obj_Acc.ExchangeRate
        Me.ctInnerFeeType.Value = oFinFee.Obj_Acc.InnerFeeType
        Me.txtOrderFeeNote.Value = oFinFee.Obj_Acc.AccountNote
        Me.mtDepartmentNo.Value = oFinFee.Obj_Acc.DepartmentNo
        Me.mtCostcenter.Value = oFinFee.Obj_Acc.Costcenter
        Me.mtCostBranchNo.Value = oFinFee.Obj_Acc.CostBranchNo
        Me.ctExternalAuthority.Value = oFinFee.Obj_Acc.ExternalAuthority
    End Sub

    ''' <summary>
    ''' Copies control values straight into Obj_Acc with no checks; validation happens only in
    ''' DoSave's flag and permission tests and in SaveToDB.
    ''' </summary>
    Private Sub SaveToObj()
        oFinFee.Obj_Acc.FeeObjectNo = Me.mtFeeObjectNo.Value
        oFinFee.Obj_Acc.MakingDate = Me.dtFeeMakingDate.Value
        oFinFee.Obj_Acc.FeeTypeNo = Me.mtFeeTypeNo.Value
        oFinFee.Obj_Acc.AccountType = Me.ctAccountType.Value
        oFinFee.Obj_Acc.MakingPersonNo = Me.mtFeeMakingPersonNo.Value
        oFinFee.Obj_Acc.CreditDebitType = Me.ctCreditDebitType.Value
        oFinFee.Obj_Acc.TaxRateType = Me.ctTaxRateType.Value
        oFinFee.Obj_Acc.UnitPrice = Me.nmUnitPrice.Value
        oFinFee.Obj_Acc.Unit = Me.nmUnit.Value
        oFinFee.Obj_Acc.TotalFeeAmount = Me.nmTotalFeeAmount.Value
        oFinFee.Obj_Acc.CurrencyType = Me.ctCurrencyType.Value
        oFinFee.Obj_Acc.ExchangeRate = Me.nmExchangeRate.Value
        oFinFee.Obj_Acc.InnerFeeType = Me.ctInnerFeeType.Value
        oFinFee.Obj_Acc.AccountNote = Me.txtOrderFeeNote.Value
        oFinFee.Obj_Acc.DepartmentNo = Me.mtDepartmentNo.Value
        oFinFee.Obj_Acc.Costcenter = Me.mtCostcenter.Value
        oFinFee.Obj_Acc.CostBranchNo = Me.mtCostBranchNo.Value
        oFinFee.Obj_Acc.ExternalAuthority = Me.ctExternalAuthority.Value
    End Sub

    ''' <summary>
    ''' Called at the end of every Page_Load, right after m_lInputChkIdx is set.
    ''' </summary>
    Private Sub PrvCheck()
        '这里可以作另外的权限检查
        '必须引用一个程序！！！
    End Sub

    Protected WithEvents mtSectionNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents BtnSave1 As AWWebSvrCtl.CustomControls.CtlButton

End Class

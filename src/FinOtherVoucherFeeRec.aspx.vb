Option Strict On
Option Explicit On
Imports Fennoza.AWSysScript


Partial Public Class FinOtherVoucherFeeRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new instance is created on every request, so on a postback it holds nothing from the
    ''' earlier load; DoSave refills it from the database before applying the form values.
    ''' </summary>
    Public oVoucherFee As New Fennoza.AWFinMain.FinVoucherFee

    ''' <summary>
    ''' Key of the fee entry being edited; a value of zero means a new entry for the voucher given
    ''' by FartherKey. Page_Load and DoSave each read it again from the request instead of relying
    ''' on state kept between postbacks.
    ''' </summary>
    Public lMainKey As Integer
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此调用是 Web 窗体设计器所必需的。            
        '不要删除或移动它。            
        InitializeComponent()

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        Dim lVoucherKey As Integer = CInt(G_objService.SB_MyVal(Request("FartherKey")))

        ' The parent voucher is loaded only to read its VOverFlag and VConfirmFlag, which decide
        ' whether the form is locked.
        Dim objVoucher As New Fennoza.AWFinMain.FinVoucher
        objVoucher.SetService(G_objService)
        '如果第一次加载页面..
        If (Not Page.IsPostBack) Then
            oVoucherFee.SetService(G_objService)
            If lMainKey > 0 Then
                If oVoucherFee.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                    ' Entries with VouFromType 1 are locked whatever the voucher's state; the
                    ' voucher check below can lock the form a second time.
                    If oVoucherFee.VouFromType = 1 Then 'Short 费用的删除加前台控制
                        PageLockForm()
                    End If
                    ' The voucher is found through the entry's own VoucherID, not the FartherKey
                    ' request value.
                    objVoucher.LoadFromDB(oVoucherFee.VoucherID)
                    If objVoucher.VOverFlag = 1 Or objVoucher.VConfirmFlag = 1 Then
                        PageLockForm()
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oVoucherFee.ErrorMessage
                End If
            Else
                ' For a new entry, the voucher comes from FartherKey. If it is finished or posted,
                ' the script alerts and closes the parent dialog, but the server code still goes
                ' on to fill in the defaults below.
                objVoucher.LoadFromDB(lVoucherKey)
                If objVoucher.VOverFlag = 1 Or objVoucher.VConfirmFlag = 1 Then
                    Response.Write("<script>alert('已完成或已记账不能再加分录');parent.G_DialogClose(1);</script>")
                End If

                ' Defaults for a new entry: the current time, the logged-in user's number read
                ' with LG_GetParaStr(101), currency type 0 and an exchange rate of 1.
                oVoucherFee.MakingDate = Now()
                oVoucherFee.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oVoucherFee.CurrencyType = 0 '默认人民币
                oVoucherFee.VouExchRate = 1

                '备注
                Dim strSQL As String = "select top 1 FeeNote from FinVoucherFee where FeeNote<>'' and voucherID=" & lVoucherKey
                ' Copies the non-empty FeeNote of one existing entry on the same voucher, so a new
                ' line starts with that note; with no such row, or a Nothing table, the note keeps
                ' its default.
                Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If Not dt Is Nothing Then
                    If dt.Rows.Count > 0 Then
                        oVoucherFee.FeeNote = Trim(dt.Rows(0).Item("FeeNote").ToString())
                    End If
                End If

                ShowFrObj()
            End If

        Else
            '重载页面时候再进行处理
        End If

        m_lInputChkIdx = 5015

        '让判断编号是否重复的接口没有进入malDeny中
        mtFinFeeTypeNo.SelPara = "feetypeNo"
        ' Each setting is "event|handler": changing the currency calls GetExchRate, and the
        ' debit/credit type, amount and rate fields call calculate in the browser. These run on
        ' postbacks too, so the attributes stay in place.
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        ctCreditDebitType.AttEvents = "onchange|calculate()"
        nmFeeAmount.AttEvents = "onkeyup|calculate()"
        nmVouExchRate.AttEvents = "onkeyup|calculate()"

        PrvCheck()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' Checks the entered codes first, then either updates the entry in MainKey or inserts one
    ''' under FartherKey. After a successful save it recalculates the voucher's debit and credit
    ''' totals, and only if that works does it alert success and close the dialog; any error is left
    ''' in m_strErrorMsg and the dialog stays open.
    ''' </summary>
    Private Function DoSave() As Boolean
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        Dim lVoucherKey As Integer = CInt(G_objService.SB_MyVal(Request("FartherKey")))
        oVoucherFee.SetService(G_objService)

        Dim sErrMsg As String = ""

        ' The message left in sErrMsg is escaped with JavaScriptStringEncode so quotes in it can't
        ' break the alert script; nothing is saved after a failed check.
        If Not Fennoza.AWFinMain.FinVoucherFee.ChangeLoad(G_objService, mtFinFeeTypeNo.Value, mtVouDepartmentNo.Value, mtVouSessionNo.Value, mtVouUserNo.Value, mtVouCostCenterNo.Value, mtVouObjectNo.Value, ctFinItemProjectType.Value, sErrMsg) Then
            Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(sErrMsg) & "');</script>")
            Return False
        End If

        If lMainKey > 0 Then
            ' Reloading before SaveToObj keeps the stored values of fields the form does not edit,
            ' such as VoucherID, which the totals recalculation below uses.
            If oVoucherFee.LoadFromDB(lMainKey) Then
                SaveToObj()
                oVoucherFee.LatestDate = Now()
                oVoucherFee.LatestPersonNo = G_objService.LG_GetParaStr(101)

                If oVoucherFee.SaveToDB = False Then
                    m_strErrorMsg = "Save Data Error!" & oVoucherFee.ErrorMessage

                Else
                    Dim objVoucher As New Fennoza.AWFinMain.FinVoucher
                    objVoucher.SetService(G_objService)
                    ' Saving one entry changes the voucher's totals, so they are recomputed for
                    ' that voucher after every successful save.
                    If Not objVoucher.SetVoucherCreditDebitAmount(oVoucherFee.VoucherID) Then
                        m_strErrorMsg = "Save Data Error!" & objVoucher.ErrorMessage
                        Exit Function
                    End If
                    Response.Write("<script>alert('Save Successfully!');parent.G_DialogClose();</script>")
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oVoucherFee.ErrorMessage
            End If
        Else
            ' Unlike the edit path, the form values are copied before the voucher key is checked;
            ' a zero FartherKey stops here, before anything is written.
            SaveToObj()
            If lVoucherKey > 0 Then
                oVoucherFee.VoucherID = lVoucherKey
            Else
                Response.Write("<script>alert('未获取凭证ID!');</script>")
                Return False
            End If
            If oVoucherFee.SaveToDB = False Then
                m_strErrorMsg = "Save Data Error!" & oVoucherFee.ErrorMessage

            Else
                Dim objVoucher As New Fennoza.AWFinMain.FinVoucher
                objVoucher.SetService(G_objService)
                If Not objVoucher.SetVoucherCreditDebitAmount(oVoucherFee.VoucherID) Then
                    m_strErrorMsg = "Save Data Error!" & objVoucher.ErrorMessage
                    Exit Function
                End If
                Response.Write("<script>alert('Save Successfully!');parent.G_DialogClose();</script>")
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies the entity to the controls; SaveToObj copies the same fields back, so a field added
    ''' to one must be added to the other.
    ''' </summary>
    Private Sub ShowFrObj()
        dtMakingDate.Value = oVoucherFee.MakingDate
        mtMakingPersonNo.Value = oVoucherFee.MakingPersonNo
        nmFeeAmount.Value = oVoucherFee.FeeAmount
        ctCurrencyType.Value = oVoucherFee.CurrencyType
        txtFeeNote.Value = oVoucherFee.FeeNote
        mtFinFeeTypeNo.Value = oVoucherFee.FinFeeTypeNo
        txtFeeTypeName.Value = oVoucherFee.FeeTypeName
        ctCreditDebitType.Value = oVoucherFee.CreditDebitType
        nmVouCreditFee.Value = oVoucherFee.VouCreditFee
        nmVouDebitFee.Value = oVoucherFee.VouDebitFee
        nmVouExchRate.Value = oVoucherFee.VouExchRate
        nmVouFeeAmount.Value = oVoucherFee.VouFeeAmount
        mtVouDepartmentNo.Value = oVoucherFee.VouDepartmentNo
        mtVouSessionNo.Value = oVoucherFee.VouSessionNo
        mtVouUserNo.Value = oVoucherFee.VouUserNo
        mtVouCostCenterNo.Value = oVoucherFee.VouCostCenterNo
        mtVouObjectNo.Value = oVoucherFee.VouObjectNo
        ctFinItemProjectType.Value = oVoucherFee.FinItemProjectType
    End Sub

    Private Sub SaveToObj()
        oVoucherFee.MakingDate = dtMakingDate.Value
        oVoucherFee.MakingPersonNo = mtMakingPersonNo.Value
        oVoucherFee.FeeAmount = CDec(nmFeeAmount.Value)
        oVoucherFee.CurrencyType = ctCurrencyType.Value
        oVoucherFee.FeeNote = txtFeeNote.Value
        oVoucherFee.FinFeeTypeNo = mtFinFeeTypeNo.Value
        oVoucherFee.FeeTypeName = txtFeeTypeName.Value
        oVoucherFee.CreditDebitType = ctCreditDebitType.Value
        oVoucherFee.VouCreditFee = CDec(nmVouCreditFee.Value)
        oVoucherFee.VouDebitFee = CDec(nmVouDebitFee.Value)
        oVoucherFee.VouExchRate = CDec(nmVouExchRate.Value)
        oVoucherFee.VouFeeAmount = CDec(nmVouFeeAmount.Value)
        oVoucherFee.VouDepartmentNo = mtVouDepartmentNo.Value
        oVoucherFee.VouSessionNo = mtVouSessionNo.Value
        oVoucherFee.VouUserNo = mtVouUserNo.Value
        oVoucherFee.VouCostCenterNo = mtVouCostCenterNo.Value
        oVoucherFee.VouObjectNo = mtVouObjectNo.Value
        oVoucherFee.FinItemProjectType = ctFinItemProjectType.Value
    End Sub

    Private Sub PrvCheck()

    End Sub

End Class

' Sets the digest (FeeNote) on several lines of one voucher at once. Page_Load reads the voucher
' key and the chosen line IDs on every request and checks whether the voucher may change, locking
' the form if not. The save handler repeats that check and writes the same text to each chosen
' line that belongs to the voucher. It closes the dialog only when at least one line was saved.
Partial Public Class FinOtherUpdatedigests
    Inherits AWWebSvrCtl.SysPageBase
    Public OrderBillID As String
    Public lFartherKey As Integer

    Public Sub New()
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Public oVoucherFee As New Fennoza.AWFinMain.FinVoucherFee
    Public oVoucher As New Fennoza.AWFinMain.FinVoucher
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        'CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        '请勿使用代码编辑器修改它。
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The lines chosen (OrderBillID: their VoucherFeeIDs, "12,15") of voucher FartherKey; the digest box starts
    ''' with the first line's. A voucher written off or confirmed takes no change.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        lFartherKey = CInt(G_objService.SB_MyVal(Request("FartherKey")))
        ' Keeps only the digit runs, so an input of "12; x15," becomes "12,15" and a missing
        ' parameter becomes an empty string.
        OrderBillID = String.Join(",", Regex.Matches(Request("OrderBillID") & "", "\d+").Cast(Of Match)().Select(Function(m) m.Value))
        oVoucher.SetService(G_objService)
        oVoucherFee.SetService(G_objService)
        If Not oVoucher.ISChange(lFartherKey) Then
            m_strErrorMsg = oVoucher.ErrorMessage
            PageLockForm()
        ElseIf Not IsPostBack AndAlso OrderBillID <> "" AndAlso oVoucherFee.LoadFromDB(CLng(G_objService.SB_SeperateGetItem(OrderBillID, 1, ","))) AndAlso oVoucherFee.VoucherID = lFartherKey Then
            txtFeeNote.Value = oVoucherFee.FeeNote
        End If
    End Sub

    ''' <summary>Writes the digest to each chosen line of the voucher, by the login user now.</summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If Not oVoucher.ISChange(lFartherKey) Then Return
        Dim lCount As Integer = 0
        For Each strID As String In Split(OrderBillID, ",")
            ' Empty IDs, lines that fail to load and lines of another voucher are skipped without
            ' a message.
            If strID = "" OrElse Not oVoucherFee.LoadFromDB(CLng(strID)) OrElse oVoucherFee.VoucherID <> lFartherKey Then Continue For
            oVoucherFee.FeeNote = txtFeeNote.Value
            oVoucherFee.LatestPersonNo = G_objService.LG_GetParaStr(101)
            oVoucherFee.LatestDate = Now
            ' The loop stops at the first failed save; lines saved before it stay saved.
            If Not oVoucherFee.SaveToDB() Then m_strErrorMsg = "Save Data Error!" & oVoucherFee.ErrorMessage : Return
            lCount += 1
        Next
        If lCount = 0 Then m_strErrorMsg = "请选择凭证分录！" : Return
        Response.Write("<script>alert('Save Successfully!');parent.G_DialogClose(1);</script>")
    End Sub


End Class

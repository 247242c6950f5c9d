''' <summary>
''' Marks fees on one or more accounts as "over" against a voucher, where both come from the query
''' string. On the first request, Page_Load loads the voucher by VoucherID. It then prefills both
''' amount boxes with the accounts' total that is not yet over, set to the voucher's currency and
''' credit/debit side. When the user saves with the flag at 1, DoSave posts each listed account's
''' full remaining fee through MakeAccountOver. With any other flag value, it posts the entered
''' amount for a single account, converted to that account's currency and sign. After either path it
''' reloads the top window.
''' </summary>
Public Class TMSAccOver
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Comma-separated account IDs; page fields reset on every request, so Page_Load and DoSave
    ''' both re-read this from the query string.
    ''' </summary>
    Dim strAccIDs As String = ""
    Dim lVoucherID As Integer
    Dim dUnOverFee As Decimal = 0.0

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ctOverFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtCommitDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents nmOverFeeAmount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmUnOverFeeAmount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtAccountNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave1 As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnBack As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Page_Load calls SetService on every request before any event handler runs, so DoSave can use
    ''' this object without a further SetService call in its flag-1 branch.
    ''' </summary>
    Protected oFin As Fennoza.AWFinMain.FinVoucher = New Fennoza.AWFinMain.FinVoucher

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置初始化页面的用户代码
        strAccIDs = G_objService.SB_MyTrim(Request.Item("AccountIDs"))
        lVoucherID = G_objService.SB_MyVal(Request.Item("VoucherID"))
        oFin.SetService(G_objService)
        If IsPostBack = False Then
            If lVoucherID > 0 Then
                If oFin.LoadFromDB(lVoucherID) Then
                    ' Passing the voucher's currency, rate and credit/debit type expresses the
                    ' total in the voucher's terms, which is why it can prefill both amount boxes
                    ' directly.
                    dUnOverFee = oFin.CheckAccTotalWithoutOver(strAccIDs, oFin.VInitCurrType, oFin.USDExchangRate, oFin.VCdtDbtType)
                    nmOverFeeAmount.Value = dUnOverFee
                    nmUnOverFeeAmount.Value = dUnOverFee
                    ctOverFlag.Value = 1
                    dtCommitDate.Value = Now()
                Else
                    m_strErrorMsg = "Load Data Error!" & oFin.ErrorMessage
                    Response.Write(oFin.ErrorMessage)
                End If
            Else
                dtCommitDate.Value = Now()
            End If
        Else
        End If
        ' Split gives one item for a single ID, and also for an empty string. Locking therefore
        ' happens only when several accounts are listed, which keeps the flag and the amount at
        ' their prefilled values.
        If strAccIDs.Split(",").Length > 1 Then
            ctOverFlag.Locked = True
            nmOverFeeAmount.Locked = True
        End If
        ctOverFlag.AttEvents = "onchange|OnOverFlagChange()"
        nmOverFeeAmount.AttEvents = "onkeyup|ReSetOverFee()"
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub
    Private Function DoSave() As Boolean
        strAccIDs = G_objService.SB_MyTrim(Request.Item("AccountIDs"))
        lVoucherID = G_objService.SB_MyVal(Request.Item("VoucherID"))
        Dim i As Integer
        Dim iMyAccount As Integer
        ' Flag 1 posts every account's whole remaining fee and ignores the amount the user typed.
        If ctOverFlag.Value = 1 Then '全部超额
            For i = 1 To G_objService.SB_SeperateGetCount(strAccIDs, ",")
                iMyAccount = Val(G_objService.SB_SeperateGetItem(strAccIDs, i, ","))
                Dim oSvcAccount As New AWFMSMainBase.SvcAccount
                oSvcAccount.SetService(G_objService)
                oSvcAccount.LoadFromDB(iMyAccount)
                ' Remaining fee is the total minus what is already over; for example, a total of
                ' 500 with 120 already over posts 380.
                oFin.MakeAccountOver(lVoucherID, iMyAccount, oSvcAccount.TotalFeeAmount - oSvcAccount.OverFeeAmount, dtCommitDate.Value)

            Next

        Else
            Dim oSvcAccount As New AWFMSMainBase.SvcAccount
            oSvcAccount.SetService(G_objService)
            oFin.SetService(G_objService)
            If Not oFin.LoadFromDB(lVoucherID) Then
                m_strErrorMsg = "Load Data Error!" & oFin.ErrorMessage
                Response.Write(oFin.ErrorMessage)
                Return False
            End If
            Dim dMy As Decimal = nmOverFeeAmount.Value
            ' This branch reads the whole AccountIDs string as one ID, so it expects a single
            ' account.
            oSvcAccount.LoadFromDB(G_objService.SB_MyVal(strAccIDs))

            If Not oSvcAccount.CurrencyType = oFin.VInitCurrType Then
                ' A zero account rate is treated as 1. For example, entering 100 with a voucher
                ' rate of 7 and an account rate of 3.5 gives 100 × 7 / 3.5 = 200.
                dMy = dMy * oFin.USDExchangRate / IIf(oSvcAccount.ExchangeRate = 0, 1, oSvcAccount.ExchangeRate)
            End If
            If Not oSvcAccount.CreditDebitType = oFin.VCdtDbtType Then
                ' The sign flips when the account sits on the other credit/debit side, so 200
                ' becomes -200.
                dMy = dMy * -1
            End If
            oFin.MakeAccountOver(lVoucherID, G_objService.SB_MyVal(strAccIDs), dMy, dtCommitDate.Value)
        End If
        ' Reloads the top-level window so the parent frame shows the updated amounts.
        Response.Write("<Script>window.top.location.href = window.top.location.href;</Script>")
    End Function
End Class

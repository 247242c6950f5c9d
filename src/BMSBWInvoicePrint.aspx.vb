' Issues an electronic invoice for the invoice whose key arrives in the MainKey request value, but
' only on the first request and only after a chain of checks. The checks run in a fixed order:
' load, business review flag, financial review flag, species, issuing account, then transport
' detail. Each failed check writes an alert script that also closes the window, and then stops.
' When all checks pass, it stamps fixed issuer, checker and payee names on the invoice row and
' passes the key to the EDI interface, whose result chooses the final alert.
Imports Fennoza.AWFinMain
Imports Tatium.SysInterface
Public Class BMSBWInvoicePrint
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Invoice key parsed by SB_MyVal from MainKey; it is concatenated unquoted into every SQL text
    ''' here and is also the KeyID sent to the EDI call.
    ''' </summary>
    Public lMainKey As Integer
    Private designerPlaceholderDeclaration As System.Object
    Public strMsg As String = ""
    Public strUserNo As String = ""

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        'CODEGEN:该方法调用是Web窗体设计器所必需的。
        '不要使用代码编辑器修改它。
        '
        InitializeComponent()
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim NewSvcInvoice As Tatium.AWFinMain.SvcInvoice

        NewSvcInvoice = New Tatium.AWFinMain.SvcInvoice()

        NewSvcInvoice.SetService(G_objService)

        Dim objEDIAPI As New Tatium.SysInterface.EDIInterface
        objEDIAPI.SetService(G_objService)

        ' vReceive carries the method name and key into EDIExecMethod, and vResult is filled by
        ' that call; only its ErrorMessage is read afterwards.
        Dim vReceive As New Tatium.SysInterface.EDIReceive
        Dim vResult As New Tatium.SysInterface.EDIResult

        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        strUserNo = G_objService.LG_GetParaStr(101)  '获取用户账号

        ' Postbacks stop here, so the checks, the update and the issue call run only on the
        ' initial load of the page.
        If IsPostBack Then
            Exit Sub
        End If

        If NewSvcInvoice.LoadFromDB(lMainKey) = False Then
            strMsg = "发票数据加载失败！"
            Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
            Exit Sub
        End If

        Dim strSql As String = "select BusinessSHFlag from SvcInvoice where InvoiceID=" & lMainKey
        Dim tmpTable As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)
        ' If no row comes back, the business review check is skipped rather than failed; only a
        ' flag that SB_MyVal reads as 0 blocks.
        If tmpTable.Rows.Count > 0 Then
            '业务审核
            If G_objService.SB_MyVal(tmpTable.Rows(0).Item("BusinessSHFlag")) = 0 Then
                strMsg = "发票数据业务未审核！"
                Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
                Exit Sub
            End If
        End If

        '财务审核标志
        If NewSvcInvoice.FirstSHFlag = 0 Then
            strMsg = "发票数据财务未审核！"
            Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
            Exit Sub
        End If

        ' Only InvoiceSpecies 2 may continue; every other value stops with an alert.
        If NewSvcInvoice.InvoiceSpecies <> 2 Then
            strMsg = "不是全电票不可操作！！"
            Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
            Exit Sub
        End If

        '开票账号打开是逻辑处理,其它账号无法显示在前台
        Select Case strUserNo
            ' The empty Case lets these five account numbers fall through and continue; any other
            ' account, an empty one included, stops here.
            Case "WMA-ZT", "HQ-ZT", "TXC-ZT", "KLD-ZT", "PN-ZT"
            Case Else
                strMsg = "该账户不是开票账户。"
                Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
                Exit Sub
        End Select

        Dim strSelect As String = ""
        Dim tmpTable1 As DataTable = Nothing
        strSelect = "Select InvoiceFeeID From SvcInvoiceFee Where InvoiceID = " & lMainKey & " And (PrintFeeName = '*运输服务*运费' or PrintFeeName = '*运输服务*运输费')"
        tmpTable1 = G_objService.DB_ExecSelectSQLTable(strSelect, False)

        ' Transport detail is required when the service type is 4 or any fee line has one of the
        ' two transport print names; for example, service type 1 with a fee named '*运输服务*运费' still
        ' needs at least one SvcInvoiceServiceDetail row.
        If NewSvcInvoice.InvoiceServiceType = 4 Or tmpTable1.Rows.Count > 0 Then
            strSelect = "Select * From SvcInvoiceServiceDetail Where InvoiceID = " & lMainKey
            tmpTable1 = G_objService.DB_ExecSelectSQLTable(strSelect, False)
            If tmpTable1.Rows.Count <= 0 Then
                strMsg = "发票特定约束类型为：货物运输服务，或者打印明细中存在运费。请新增运输明细！！"
                Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
                Exit Sub
            End If
        End If

        ' The names are written before the EDI call, so they stay on the invoice even when issuing
        ' then fails.
        G_objService.DB_ExecUpdateSQL("Update SvcInvoice Set InvoiceIssuedPsnName='张敏',InvoiceCheckedPsnName='张敏',InvoiceCashPsnName='刘建国' Where InvoiceID = " & lMainKey, False)

        vReceive.Method = "baiwang.output.invoice.issue"
        vReceive.KeyID = lMainKey

        ' Failure has two routes: EDIExecMethod returns False, or it returns True with a non-empty
        ' ErrorMessage; the error text is JavaScript-encoded so it can sit inside the
        ' single-quoted alert argument.
        If objEDIAPI.EDIExecMethod(vReceive, vResult) Then
            '开票执行成功，查看返回信息是否开票成功
            If vResult.ErrorMessage <> "" Then
                '开票失败，开票失败原因为

                strMsg = "开票失败，" & System.Web.HttpUtility.JavaScriptStringEncode(vResult.ErrorMessage)
                Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
                Exit Sub
            Else
                '开票成功
                strMsg = "开票成功！"
                Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
                Exit Sub

            End If
        Else
            ' If the call failed without setting ErrorMessage, the alert shows only the prefix.
            strMsg = "开票失败，" & System.Web.HttpUtility.JavaScriptStringEncode(vResult.ErrorMessage)
            Response.Write("<script>alert('" & strMsg & "');window.close();</script>")
            Exit Sub
        End If
    End Sub
End Class

' Runs the issuing checks for the invoice given by MainKey without calling any EDI method, and
' with no business review check and a shorter account list. A failed check only sets strMsg and
' stops, writing no script, so strMsg is the only record of why it stopped. When every check
' passes, the page stamps the fixed issuer, checker and payee names on the invoice row.
Imports Tatium.AWFinMain

Public Class BMSFullPrint
    Inherits AWWebSvrCtl.SysPageBase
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

        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        strUserNo = G_objService.LG_GetParaStr(101)  '获取用户账号

        ' Postbacks stop here; the checks and the update run only on the first load.
        If IsPostBack Then
            Exit Sub
        End If

        If NewSvcInvoice.LoadFromDB(lMainKey) = False Then
            strMsg = "发票数据加载失败！"
            Exit Sub
        End If

        '财务审核标志
        If NewSvcInvoice.FirstSHFlag = 0 Then
            strMsg = "发票数据未审核！"
            Exit Sub
        End If

        If NewSvcInvoice.InvoiceSpecies <> 2 Then
            strMsg = "不是全电票不可操作！！"
            Exit Sub
        End If

        '开票账号打开是逻辑处理,其它账号无法显示在前台
        Select Case strUserNo
            ' Only three accounts pass here; any other value, empty included, leaves strMsg set
            ' and stops.
            Case "WMA-ZT", "HQ-ZT", "TXC-ZT"
            Case Else
                strMsg = "该账户不是开票账户。"
                Exit Sub
        End Select

        Dim strSelect As String = ""
        Dim tmpTable1 As DataTable = Nothing
        strSelect = "Select InvoiceFeeID From SvcInvoiceFee Where InvoiceID = " & lMainKey & " And (PrintFeeName = '*运输服务*运费' or PrintFeeName = '*运输服务*运输费')"
        tmpTable1 = G_objService.DB_ExecSelectSQLTable(strSelect, False)

        ' A service type of 4, or any fee line with one of the two transport print names, requires
        ' at least one service detail row before the update may run.
        If NewSvcInvoice.InvoiceServiceType = 4 Or tmpTable1.Rows.Count > 0 Then
            strSelect = "Select * From SvcInvoiceServiceDetail Where InvoiceID = " & lMainKey
            tmpTable1 = G_objService.DB_ExecSelectSQLTable(strSelect, False)
            If tmpTable1.Rows.Count <= 0 Then
                strMsg = "发票特定约束类型为：货物运输服务，或者打印明细中存在运费。请新增运输明细！！"
                Exit Sub
            End If
        End If

        ' The update is the page's only write, and it is reached only when strMsg is still empty.
        G_objService.DB_ExecUpdateSQL("Update SvcInvoice Set InvoiceIssuedPsnName='张敏',InvoiceCheckedPsnName='张敏',InvoiceCashPsnName='刘建国' Where InvoiceID = " & lMainKey, False)

    End Sub
End Class

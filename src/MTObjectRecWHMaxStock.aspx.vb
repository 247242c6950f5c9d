''' <summary>
''' Edits the maximum stock limit of one object, identified by the "objectno" query value, through
''' an MTObject bound to the page's shared service. On first load it reads the object and copies
''' MaxStock into txtMaxStock, or shows 0 when no key is given. On save it reloads the object, runs
''' the permission checks, copies the box back and writes it to the database. It then appends an
''' audit row built by GetAccLogSQL and reloads the page through a script alert. Failures are kept
''' in m_strErrorMsg.
''' </summary>
Public Class MTObjectRecWHMaxStock
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new instance is made per request, and Page_Load gives it the service before either handler
    ''' calls LoadFromDB.
    ''' </summary>
    Public oMT As New AWSvcMain.MTObject

#Region " Web Form Designer Generated Code "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        InitializeComponent()
    End Sub

#End Region

    '装载页面
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMainKey As String
        '在此处放置初始化页的用户代码
        oMT.SetService(G_objService)
        strMainKey = G_objService.SB_MyTrim(Request.Item("objectno"))
        If IsPostBack = False Then
            If strMainKey.Length > 0 Then
                '修改
                If oMT.LoadFromDB(strMainKey) = True Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                txtMaxStock.Value = 0
            End If
        Else
        End If
        ' The button text and tooltip are set on every request, postbacks included, so they never
        ' rely on view state.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim strMainKey As String

        strMainKey = G_objService.SB_MyTrim(Request.Item("objectno"))
        If strMainKey.Length > 0 Then
            '修改
            If oMT.LoadFromDB(strMainKey) = True Then
                Call PrvCheck()
                Call SaveToObj()
                '保存
                If oMT.SaveToDB() = True Then
                    Dim strAccMsg As String = "最高库存限制修改记录! 仓库编号=" & strMainKey & "最高库存限制=" & oMT.MaxStock
                    ' The arguments are: log type 0, account -1, the note, the new MaxStock as the
                    ' amount, the key as the object number, and object type 1.
                    Dim strSqlAccLog As String = GetAccLogSQL(0, -1, strAccMsg, oMT.MaxStock, strMainKey, 1)
                    G_objService.DB_ExecUpdateSQL(strSqlAccLog, False)
                    ' The return URL keeps the current path and objectno and adds MainKey=-1.
                    ' objectno is URL-escaped, and the whole URL is JavaScript-encoded because it
                    ' sits inside a single-quoted script string.
                    Dim strReturnUrl As String = Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=-1&objectno=" & Uri.EscapeDataString(G_objService.SB_MyTrim(Request.Item("objectno")))
                    Response.Write("<script>alert('修改成功!');window.location.href='" & System.Web.HttpUtility.JavaScriptStringEncode(strReturnUrl) & "';</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & Convert.ToString(strMainKey)
            End If
        Else
            '新增 还没有填写最高库存
            Call SaveToObj()
        End If
    End Sub

    ''' <summary>
    ''' Returns an INSERT into SysAccLog. The time, the operator from parameter 101, the note and
    ''' the object number are quoted, with the note and object number passed through
    ''' SB_FormatSQLString. For example, (0, -1, note, 50, key, 1) gives
    ''' Values(0,-1,'time','operator',50,'note','key',1).
    ''' </summary>
    Function GetAccLogSQL(lLogType As Integer, lInvoID As Integer, strNote As String, cOverFeeAmount As Decimal, strObjectNo As String, lObjectType As Integer) As String
        Dim strSql As String

        strSql = "Insert Into SysAccLog ("
        strSql += "AccLogType,"
        strSql += "AccountID,"
        strSql += "OperateDate,"
        strSql += "OperatePersonNo,"
        strSql += "OverFeeAmount,"
        strSql += "OperateNote,"
        strSql += "ObjectNo,"
        strSql += "ObjectType"
        strSql += ") Values("
        strSql += lLogType & ","
        strSql += lInvoID & ","
        strSql += "'" & G_objService.SB_GetTimeNow & "',"
        strSql += "'" & G_objService.LG_GetParaStr(101) & "',"
        strSql += cOverFeeAmount & ","
        strSql += "'" & G_objService.SB_FormatSQLString(strNote) & "',"
        strSql += "'" & G_objService.SB_FormatSQLString(strObjectNo) & "',"
        strSql += CStr(lObjectType)
        strSql += ")"
        GetAccLogSQL = strSql
    End Function

    Private Sub ShowFrObj()
        txtMaxStock.Value = oMT.MaxStock
    End Sub

    Private Sub SaveToObj()
        ' The text of the box is converted to whatever type MaxStock has.
        oMT.MaxStock = txtMaxStock.Value
    End Sub

    Private Sub PrvCheck()
        PageChkPrvObject(0, oMT) '检查修改权限
        PageChkPrvForm(0) '检查修改权限
    End Sub

End Class

' Shows two list views of one pre-booking item, chosen by the MainID request value, under two tabs
' whose captions come from field-caption lookups. Page_Load parses MainID and sets the view
' filters and tabs, then calls PrvCheck, which looks up the item's OutMainID and may lock the
' page.
Imports System.Web.UI.WebControls
Imports System
Imports ADODB
Imports AWSvcMain
Imports AWSvcMain.ServiceClass
Partial Class WMSOutPreItemDtlViewLst
    Inherits AWWebSvrCtl.SysPageBase

    Public MainID As Integer = -1   '主表ID
    Public lOutPreID As Integer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页所用的用户代码
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        MainID = CInt(G_objService.SB_MyVal(Request("MainID")))

        ' A zero or negative ID sets no AttSQL filter on either view and turns off Running on
        ' Ctllistview1 only.
        If MainID > 0 Then
            ' Each filter text starts with " And", so it is appended to the view's existing
            ' conditions.
            Me.Ctllistview1.AttSQL = " And WMSOutPreItemDtl.OutPreItemID=" & MainID
            Me.Ctllistview2.AttSQL = " And WMSInItemDtl.OutPreItemID=" & MainID
        Else
            Me.Ctllistview1.Running = False
        End If

        Ctllistview2.IsMultiGrid = True '多附表

        Ctllistview1.DoNewUpdate = 784
        Ctllistview2.DoNewUpdate = 784

        CtlTabExt1.AddTabDIV(G_objService.DB_GetFieldCaption(50000035), "Tab0") '预约单货物信息
        CtlTabExt1.AddTabDIV(G_objService.DB_GetFieldCaption(50000048), "Tab1") '已入库

        ' This runs after MainID is parsed, because PrvCheck builds its query from that value.
        PrvCheck()
    End Sub

    Private Sub PrvCheck()
        Dim lRec As Recordset
        '是否允许审核
        lRec = G_objService.DB_ExecSelectSQL("Select WMSOutPreItem.OutMainID FROM WMSOutPreMain,WMSOutPreItem WHERE WMSOutPreMain.OutPreMainID=WMSOutPreItem.OutPreMainID  and OutPreItemID='" & MainID & "'", False)
        ' The page is locked only when a matching row exists and its trimmed OutMainID is greater
        ' than zero.
        If lRec.EOF = False Then
            If G_objService.SB_MyTrim(lRec.Fields.Item("OutMainID").Value) > 0 Then '是否已入库
                PageLockForm() '已入库 锁定页面所有功能，关闭页面时释放锁
            End If
        End If
    End Sub
End Class

Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWSysPrevlige

''' <summary>
''' Shows the stored history data of one EDI operation record and lets the user run it again against
''' the other system, possibly after editing the text. The record key comes from m_lKeyID; without a
''' positive key the request is ended before anything is rendered.
''' </summary>
Public Class SysEDIExec
    Inherits AWWebSvrCtl.SysPageBase

    Public bClose As Boolean = False  '是否要关闭画面
    Public oSysEDIOpHis As SysEDIOpHis
    Sub New()
        Me.oSysEDIOpHis = New SysEDIOpHis
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置使用 AWBASE.AWAPP 的代码
        oSysEDIOpHis.SetService(G_objService)
        If Not Page.IsPostBack Then
            '对于第一次打开的页面

            '得到键数值(键名一般取为MainKey,从QueryString中取得)
            If Me.m_lKeyID > 0 Then
                '有传入主键，则Load
                If Me.oSysEDIOpHis.LoadFromDB(Me.m_lKeyID) Then
                    '显示数据
                    txtHisData.Value = Me.oSysEDIOpHis.HisData
                Else
                    '错误信息
                    m_strErrorMsg = "Load Data Error!" + Me.oSysEDIOpHis.ErrorMessage
                    Response.Write(Me.oSysEDIOpHis.ErrorMessage)
                End If
            Else
                ' Ends the response here, so nothing is rendered when no record key is given.
                Response.End()
            End If
        Else
            'Postback的“事件设置”
        End If

        Me.BtnSave.Value = Me.G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = Me.G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        '执行图标，连接对方系统
        Dim objEDI As New Tatium.SysInterface.EDIInterface
        objEDI.SetService(G_objService)
        ' The record is not reloaded; the key and whatever text txtHisData holds at postback go to
        ' EDIExecHis, and bClose becomes True only when it reports success.
        If objEDI.EDIExecHis(Me.m_lKeyID, txtHisData.Value) Then
            '设置关闭标识
            bClose = True
        Else

            '错误信息
            m_strErrorMsg = objEDI.ErrorMessage
        End If
    End Sub

End Class

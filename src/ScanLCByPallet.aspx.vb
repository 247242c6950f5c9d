Imports System.Web.UI.HtmlControls
Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWWMSMain

Imports System.Web.UI
''' <summary>
''' 扫描生成站点跟踪记录
''' </summary>
Partial Public Class ScanLCByPallet
    Inherits AWWebSvrCtl.SysPageBase


    Public oInMain As New Tatium.AWWMSMain.WMSInMain


#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        'Web 窗体设计器使用
        InitializeComponent()

        '页面不需要进行身份认证
        Me.m_bCheckLogin = False

    End Sub


    ''' <summary>
    ''' Runs on every request, postbacks included, so the list filter is set again each time.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filters the list to the location whose number is in the trimmed MainKey request value;
        ' single quotes are doubled to keep it inside the SQL literal, so "A'1" gives "and
        ' MTLocation.LocationNo='A''1'".
        CtlListview2.AttSQL = " and  MTLocation.LocationNo='" & Replace(G_objService.SB_MyTrim(Request!MainKey), "'", "''") & "' "
    End Sub
End Class

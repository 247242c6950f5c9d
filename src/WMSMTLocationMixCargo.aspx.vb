' Marks every location in a session-held, comma-separated list with one mix-cargo flag value.
' Page_Load refills strLocationNos from Session on every request and sets the save button's
' caption and tooltip. It runs before the click handler, so BtnSave_ServerClick works on the
' current list: it loads each MTLocation, copies ctMixCargoFlag into it, saves it and appends any
' failure text to m_strErrorMsg.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Public Class WMSMTLocationMixCargo
    Inherits AWWebSvrCtl.SysPageBase
    Public strLocationNos As String
    ''' <summary>
    ''' Stays False on requests without a save click, since only BtnSave_ServerClick assigns it.
    ''' </summary>
    Public bOK As Boolean = False
#Region " Web 窗体设计器生成的代码 "
    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求该调用。
        InitializeComponent()
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strLocationNos = Session("strLocationNos")
        If Not IsPostBack Then
        Else
        End If
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim i As Integer
        ' One object is reused for all items, and LoadFromDB refills it on each pass before the
        ' flag is set.
        Dim objLocation As New Tatium.AWWMSMain.MTLocation
        ' Items are fetched by 1-based position, from 1 up to the count of comma-separated items.
        For i = 1 To G_objService.SB_SeperateGetCount(strLocationNos, ",")
            objLocation.SetService(G_objService)
            ' A location that fails to load or save is reported, and the others are still saved.
            If objLocation.LoadFromDB(G_objService.SB_MyTrim(G_objService.SB_SeperateGetItem(strLocationNos, i, ","))) Then
                objLocation.MixCargoFlag = ctMixCargoFlag.Value
                If objLocation.SaveToDB() = False Then m_strErrorMsg &= " " & objLocation.ErrorMessage
            Else
                m_strErrorMsg &= " " & objLocation.ErrorMessage
            End If
        Next
        ' Success only when every location in the list was saved.
        bOK = (m_strErrorMsg = "")
    End Sub

End Class

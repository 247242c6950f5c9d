' Edits one sales plan record. Page_Load fills the form from osales when the page key loads a
' plan, or fills it with defaults for a new one, and locks the four maker and last-change fields.
' DoSave reloads an existing plan, copies the six editable fields through SaveToObj, stamps the
' maker only on a new plan and the last change on every save, then writes it. The stamp fields are
' therefore set only by DoSave, never from the form.
Imports System.Web.UI

Imports AWFMSMainBase


Partial Public Class SvcSalesPlanRec
    Inherits AWWebSvrCtl.SysPageBase

    Public Sub New()
        ' Page_Load has no Handles clause; this line is what runs it on each request.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>A plan opens on its key (MainKey); a new one starts on this month, valid, made by the login.</summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        osales.SetService(G_objService)
        lMainkey = m_lKeyID
        If Not IsPostBack Then
            If lMainkey > 0 AndAlso osales.LoadFromDB(lMainkey) Then
                ShowFrObj()
            Else
                ctSalesPlanYear.Value = Today.Year
                ctSalesPlanMonth.Value = Today.Month
                ctvalidflag.Value = 1
                mtSalesPlanMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
                dtSalesPlanMakingDate.Value = Now
            End If
            ' Locked because SaveToObj never reads these fields; what they show comes from
            ' ShowFrObj or from the defaults above.
            mtSalesPlanMakingPersonNo.Locked = True
            dtSalesPlanMakingDate.Locked = True
            mtSalesPlanLastPersonNo.Locked = True
            dtSalesPlanLastDate.Locked = True
        End If
    End Sub

    ''' <summary>Saves the plan (the maker on a new one, the last change on each) and opens it again on its key.</summary>
    Private Function DoSave() As Boolean
        ' Reloading an existing plan keeps its maker stamp and any other field the form does not
        ' write; a failed reload stops the save with the object's message.
        If lMainkey > 0 Then
            If Not osales.LoadFromDB(lMainkey) Then
                m_strErrorMsg = osales.ErrorMessage
                Return False
            End If
        Else
            osales.SalesPlanMakingPersonNo = G_objService.LG_GetParaStr(101)
            osales.SalesPlanMakingDate = Now
        End If
        SaveToObj()
        ' Set after SaveToObj, so the login user and the current time are written on every save,
        ' new or not.
        osales.SalesPlanLastPersonNo = G_objService.LG_GetParaStr(101)
        osales.SalesPlanLastDate = Now
        If Not osales.SaveToDB() Then
            m_strErrorMsg = osales.ErrorMessage
            Return False
        End If
        PageAfterSaveInit(osales.SalesPlanID)
        Return True
    End Function

    '定义指针变量

    Public osales As New AWFMSMain.SvcSalesPlan

    ''' <summary>
    ''' Declared below the methods that use it, which VB allows; a value of zero or less makes
    ''' DoSave treat the plan as new.
    ''' </summary>
    Public lMainkey As Integer = -1

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        'CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        '请勿使用代码编辑器修改它。
        '
        InitializeComponent()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        Call DoSave()                                                                                  '保存到数据库中去 

    End Sub

    Private Sub BtnNew_ServerClick(sender As Object, e As EventArgs) Handles BtnNew.ServerClick

        Response.Write("<script>window.location.href='" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString _
            & "?FatherKey=-1&MatchIndex=-1 " & "';</script>")


    End Sub
    ''' <summary>
    ''' 从数据对象到页面
    ''' </summary>
    Private Sub ShowFrObj()
        ctSalesPlanYear.Value = osales.SalesPlanYear
        ctSalesPlanMonth.Value = osales.SalesPlanMonth
        mtSalesPlansessionNo.Value = osales.SalesPlansessionNo
        nmSalesPlanAmount.Value = osales.SalesPlanAmount
        mtSalesPlanMakingPersonNo.Value = osales.SalesPlanMakingPersonNo
        dtSalesPlanMakingDate.Value = osales.SalesPlanMakingDate
        mtSalesPlanLastPersonNo.Value = osales.SalesPlanLastPersonNo
        dtSalesPlanLastDate.Value = osales.SalesPlanLastDate
        ctvalidflag.Value = osales.validflag
        nmSalesPlanMarginAcount.Value = osales.SalesPlanMarginAcount
    End Sub
    ''' <summary>
    ''' 从页面到数据对象
    ''' </summary>
    Private Sub SaveToObj()

        osales.SalesPlanYear = ctSalesPlanYear.Value
        osales.SalesPlanMonth = ctSalesPlanMonth.Value
        osales.SalesPlansessionNo = mtSalesPlansessionNo.Value
        osales.SalesPlanAmount = nmSalesPlanAmount.Value
        osales.validflag = ctvalidflag.Value
        osales.SalesPlanMarginAcount = nmSalesPlanMarginAcount.Value
    End Sub

End Class

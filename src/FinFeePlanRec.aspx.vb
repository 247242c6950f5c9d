' Edits one fee plan record. Page_Load fills the form from FPlan when the page key loads a plan,
' or fills it with defaults for a new one. DoSave moves the form into FPlan through SaveToObj and
' writes it. ShowFrObj and SaveToObj map the same eight fields in opposite directions, so a field
' added to one must be added to the other. FPlan and lMainkey are set again on every request,
' because Page_Load runs before the button handlers.
Imports System.Web.UI

Imports AWFMSMainBase
Partial Public Class FinFeePlanRec
    Inherits AWWebSvrCtl.SysPageBase

    Public Sub New()
        ' Page_Load has no Handles clause, so this line is what runs it; without it FPlan gets no
        ' service and lMainkey stays -1.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    '定义指针变量

    Public FPlan As New FinFeePlan

    ''' <summary>
    ''' Stays -1 until Page_Load copies the base page's key; any value of zero or less makes DoSave
    ''' skip the reload and save the plan as new.
    ''' </summary>
    Public lMainkey As Integer = -1

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        'CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        '请勿使用代码编辑器修改它。
        '
        InitializeComponent()
    End Sub


    ''' <summary>A plan opens on its key (MainKey); a new one starts on this month, valid, made by the login now.</summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        FPlan.SetService(G_objService)
        lMainkey = m_lKeyID
        If Not IsPostBack Then
            If lMainkey > 0 AndAlso FPlan.LoadFromDB(lMainkey) Then
                ShowFrObj()
            Else
                ctFeePlanYear.Value = Today.Year
                ctFeePlanMonth.Value = Today.Month
                ctvalidflag.Value = 1
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
                dtMakingDate.Value = Now
            End If
        End If
    End Sub

    ''' <summary>Saves the plan as the form shows it and opens it again on its key.</summary>
    Private Function DoSave() As Boolean
        ' An existing plan is reloaded first so that any field the form does not carry keeps its
        ' stored value; a failed reload stops the save with the object's message.
        If lMainkey > 0 AndAlso Not FPlan.LoadFromDB(lMainkey) Then
            m_strErrorMsg = FPlan.ErrorMessage
            Return False
        End If
        SaveToObj()
        If Not FPlan.SaveToDB() Then
            m_strErrorMsg = "Save Data Error!" & FPlan.ErrorMessage
            Return False
        End If
        PageAfterSaveInit(FPlan.FeePlanID)
        Return True
    End Function

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        Call DoSave()                                                                                  '保存到数据库中去 

    End Sub

    Private Sub BtnNew_ServerClick(sender As Object, e As EventArgs) Handles BtnNew.ServerClick

        ' Drops the current query string and reopens the page by script with only FatherKey=-1 and
        ' MatchIndex=-1 in its query.
        Response.Write("<script>window.location.href='" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString _
            & "?FatherKey=-1&MatchIndex=-1 " & "';</script>")


    End Sub
    ''' <summary>
    ''' 从数据对象到页面
    ''' </summary>
    Private Sub ShowFrObj()

        ctFeePlanYear.Value = FPlan.FeePlanYear
        ctFeePlanMonth.Value = FPlan.FeePlanMonth
        mtFeeFinItemNo.Value = FPlan.FeeFinItemNo
        nmFeePlanAmount.Value = FPlan.FeePlanAmount
        mtMakingPersonNo.Value = FPlan.MakingPersonNo
        dtMakingDate.Value = FPlan.MakingDate
        mtSessionNo.Value = FPlan.SessionNo
        ctvalidflag.Value = FPlan.validflag

    End Sub
    ''' <summary>
    ''' 从页面到数据对象
    ''' </summary>
    Private Sub SaveToObj()


        FPlan.FeePlanYear = ctFeePlanYear.Value
        FPlan.FeePlanMonth = ctFeePlanMonth.Value
        FPlan.FeeFinItemNo = mtFeeFinItemNo.Value
        FPlan.FeePlanAmount = nmFeePlanAmount.Value
        FPlan.MakingPersonNo = mtMakingPersonNo.Value
        FPlan.MakingDate = dtMakingDate.Value
        FPlan.SessionNo = mtSessionNo.Value
        FPlan.validflag = ctvalidflag.Value


    End Sub

End Class

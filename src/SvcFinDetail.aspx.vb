Imports AWSysBase
Imports Tatium.AWFinMain
Imports Tatium.AWWeiXin
Imports System
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.RegularExpressions
Imports System.Web.UI.Control
Imports ADODB
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports EntityClass
Imports [Lib].Helper
Imports AWSysPrevlige
Imports System.Math
Imports AWWebSvrCtl.CustomControls
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports System.Web.UI
Imports Tatium.SysInterface
Imports AWSysPrint

Partial Public Class SvcFinDetail
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Calls the empty InitializeComponent, so nothing is set up here.
    ''' </summary>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '在此处放置初始化页的用户代码
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Reads one FinMonthlyCloseDetail row by the strid query value. It then narrows Ctllistview1
    ''' to every detail row sharing its year, month, fin item, department, section, user, cost
    ''' center, object and project type.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' SB_MyVal turns the strid parameter into an integer, which is concatenated as digits into
        ' the query.
        Dim strid As Integer = G_objService.SB_MyVal(Request.QueryString("strid"))
        Dim YQM As String
        Dim CloseFinItem_ As String
        Dim Department_ As String
        Dim Section_ As String
        Dim User_ As String
        Dim CostCenter_ As String
        Dim FinItemProjectType_ As String
        Dim Object_ As String
        Dim CloseYear As String
        Dim CloseMonth As String
        Dim CloseFinItemDRType_ As String

        Dim sqlexc As String = ""
        sqlexc = "select * from FinMonthlyCloseDetail where MonthlyCloseDetailID='" & strid & "' "
        Dim Recset As ADODB.Recordset
        Recset = G_objService.DB_ExecSelectSQL(sqlexc, False)

        ' When no row matches, the variables stay Nothing. VB concatenation treats them as empty,
        ' so the filter below compares every column with ''.
        If Recset.EOF Then
        Else

            CloseFinItem_ = G_objService.SB_MyTrim(Recset.Fields("CloseFinItem").Value)
            Department_ = G_objService.SB_MyTrim(Recset.Fields("CloseDepartment").Value)
            Section_ = G_objService.SB_MyTrim(Recset.Fields("CloseSession").Value)
            User_ = G_objService.SB_MyTrim(Recset.Fields("CloseUser").Value)
            CostCenter_ = G_objService.SB_MyTrim(Recset.Fields("CloseCostCenter").Value)
            FinItemProjectType_ = G_objService.SB_MyTrim(Recset.Fields("FinItemProjectType").Value)
            Object_ = G_objService.SB_MyTrim(Recset.Fields("CloseObject").Value)
            CloseYear = G_objService.SB_MyTrim(Recset.Fields("CloseYear").Value)
            CloseMonth = G_objService.SB_MyTrim(Recset.Fields("CloseMonth").Value)
            CloseFinItemDRType_ = G_objService.SB_MyTrim(Recset.Fields("CloseFinItemDRType").Value)

        End If


        ' Appended to the list's existing AttSQL, so each fragment starts with "and". Apostrophes
        ' in the values are doubled so they stay inside the quoted literals.
        Ctllistview1.AttSQL += "and FinMonthlyCloseDetail.CloseYear='" & Replace(CloseYear, "'", "''") & "'" & _
                               "and FinMonthlyCloseDetail.CloseMonth='" & Replace(CloseMonth, "'", "''") & "'" & _
                               "and FinMonthlyCloseDetail.CloseFinItem='" & Replace(CloseFinItem_, "'", "''") & "'" & _
                               "and FinMonthlyCloseDetail.CloseDepartment='" & Replace(Department_, "'", "''") & "'" & _
                               "and FinMonthlyCloseDetail.CloseSession='" & Replace(Section_, "'", "''") & "'" & _
                               "and FinMonthlyCloseDetail.CloseUser='" & Replace(User_, "'", "''") & "'" & _
                               "and FinMonthlyCloseDetail.CloseCostCenter='" & Replace(CostCenter_, "'", "''") & "'" & _
                               "and FinMonthlyCloseDetail.CloseObject='" & Replace(Object_, "'", "''") & "'" & _
                               "and FinMonthlyCloseDetail.FinItemProjectType='" & Replace(FinItemProjectType_, "'", "''") & "'"

    End Sub

 
End Class

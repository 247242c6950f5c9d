Imports System
Imports System.Web
Imports System.Web.UI
Imports AWSysMonthGrp
Imports AWWebSvrCtl

Public Class TMSEDIReserveFactory
    Inherits AWWebSvrCtl.SysPageBase
    Public m_bTitle As Boolean = True

    ''' <summary>
    ''' Only SetParaArr sets this, from the first comma-separated parameter; otherwise it stays 0.
    ''' </summary>
    Public lMyTrkCarBillID As Integer = 0

    Public strCustomerName As String
    Public strCustomerCode As String
    Public strPeriodTime As String
    Public strFactory As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then
            Ctllistview1.Running = False
        End If



        Dim iTmp As Integer

        ' A positive QueryCols overrides the query control's column count; zero or a missing value
        ' keeps its default.
        iTmp = CInt(Me.G_objService.SB_MyVal(Me.Request.QueryString("QueryCols")))
        If iTmp > 0 Then
            CtlQuery1.Cols = iTmp
        End If

        ' Any positive Title value hides the page title by clearing m_bTitle.
        iTmp = CInt(Me.G_objService.SB_MyVal(Me.Request.QueryString("Title")))
        If iTmp > 0 Then
            m_bTitle = False
        End If

        iTmp = CInt(Me.G_objService.SB_MyVal(Me.Request.QueryString("MatchIndex")))
        Ctllistview1.MatchIdx = iTmp

        strCustomerName = Me.G_objService.SB_MyTrim(Me.Request.QueryString("CustomerName"))
        strCustomerCode = Me.G_objService.SB_MyTrim(Me.Request.QueryString("CustomerCode"))
        strPeriodTime = Me.G_objService.SB_MyTrim(Me.Request.QueryString("PeriodTime"))
        strFactory = Me.G_objService.SB_MyTrim(Me.Request.QueryString("Factory"))


        Dim strAttSQL As String


        ' AttSQL is checked by SB_CheckAttSQL, then Base64-decoded and URL-decoded in that order,
        ' so the sender must URL-encode first and Base64-encode second. The result is appended to
        ' the query control's SQL.
        strAttSQL = Me.G_objService.SB_CheckAttSQL(Me.Request.QueryString("AttSQL"))

        If strAttSQL.Length > 0 Then
            strAttSQL = Me.G_objService.SB_Base64Decode(strAttSQL)

            strAttSQL = System.Web.HttpUtility.UrlDecode(strAttSQL)

            Ctllistview1.AttSQL = CtlQuery1.GetQrySQL & strAttSQL
        Else
            Ctllistview1.AttSQL = CtlQuery1.GetQrySQL
        End If




        PrvCheck()

    End Sub

    ''' <summary>
    ''' Base64-decodes, splits on commas and stores item i in BtnPara(i - 1), skipping empty items;
    ''' the first item also becomes lMyTrkCarBillID. For example, "5,,7" sets BtnPara(0) = "5" and
    ''' BtnPara(2) = "7", leaves BtnPara(1) untouched and sets the id to 5.
    ''' </summary>
    Private Sub SetParaArr(ByVal strParaArr As String)
        Dim iCount As Integer
        Dim strPara As String
        Dim i As Integer

        If strParaArr.Length > 0 Then
            strParaArr = Me.G_objService.SB_Base64Decode(strParaArr)

            iCount = Me.G_objService.SB_SeperateGetCount(strParaArr, ",")

            For i = 1 To iCount
                strPara = Me.G_objService.SB_SeperateGetItem(strParaArr, i, ",")
                If strPara.Length > 0 Then
                    Ctllistview1.BtnPara(i - 1) = strPara
                End If
            Next

            lMyTrkCarBillID = CInt(Me.G_objService.SB_SeperateGetItem(strParaArr, 1, ","))

        End If

    End Sub

    ''' <summary>
    ''' Runs last in Page_Load, after AttSQL is assigned, and hands the form index and both controls
    ''' to the base page's PageChkPrvForm.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvForm(Me.Ctllistview1.FormIndex, Me.CtlQuery1, Me.Ctllistview1)
    End Sub

End Class

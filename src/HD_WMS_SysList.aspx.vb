Imports AWWebSvrCtl

''' <summary>
''' Tab-list page whose tab control is set up from the query string instead of from fields read by
''' its own markup.
''' </summary>
Public Class HD_WMS_SysList
    Inherits SysPageBase

    ''' <summary>
    ''' Public fields, so the page markup can read them after Page_Load fills them.
    ''' </summary>
    Public strUID As String = ""
    Public lLoginType As Integer = 0

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        '不检查登录状态
        '**********************
        m_bCheckLogin = False
        '**********************

    End Sub


    ''' <summary>
    ''' The login type is resolved first, then the optional FrameIndex and ParaArr query values
    ''' adjust the tab control.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '获取LoginType类型（系统管理员，客户，是承运商）
        lLoginType = GetLoginType(G_objService, strUID)

        Dim iFrameIndex As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("FrameIndex")))
        ' Only a value above zero replaces FormPageIndex, so zero or a negative number leaves the
        ' control's current page.
        If iFrameIndex > 0 Then CtlTabExt1.FormPageIndex = iFrameIndex
        Dim strTmp As String = G_objService.SB_MyTrim(Request.QueryString("ParaArr"))
        If strTmp.Length > 0 Then Me.SetParaArr(strTmp)
    End Sub

    ''' <summary>
    ''' Items are numbered from 1 and stored from slot 0: if the decoded text splits into A, empty
    ''' and C, TabPara(0)=A, TabPara(2)=C, and TabPara(1) keeps its value.
    ''' </summary>
    Private Sub SetParaArr(ByVal strParaArr As String)
        If strParaArr.Length > 0 Then
            strParaArr = G_objService.SB_Base64Decode(strParaArr)
            Dim iCnt As Integer = G_objService.SB_SeperateGetCount(strParaArr, ",")
            For iCol As Integer = 1 To iCnt
                Dim strColName As String = G_objService.SB_SeperateGetItem(strParaArr, iCol, ",")
                If strColName.Length > 0 Then
                    Me.CtlTabExt1.TabPara(iCol - 1) = strColName
                End If
            Next
        End If
    End Sub

End Class

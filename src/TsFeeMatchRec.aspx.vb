' Edits one fee match record. On first display, the page load reads the record key from the
' request, loads the record and copies its name and type into the form. The save button copies the
' form back into the shared TsFeeMatch object and writes it. It updates the record when the base
' page's m_lKeyID is positive and inserts a new one otherwise.
Imports AWSvcMain
Imports AWSysBase
Imports ADODB
Public Class TsFeeMatchRec
    Inherits AWWebSvrCtl.SysPageBase
    Private lFeeMatchID As String
    Public oFeeMatch As New TsFeeMatch
#Region " Web Form Designer Generated Code "

    '该调用是 Web 窗体设计器所必需的。

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要删除或移动下面的代码行。
        InitializeComponent()
    End Sub

    Protected WithEvents mtLatestPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLatestDate As AWWebSvrCtl.CustomControls.CtlDate
#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read on every request, postbacks included, so the save handler, which runs after the
        ' load, still has the key.
        lFeeMatchID = G_objService.SB_MyTrim(Request("MainKey"))
        '打开页面时初始化显示操作
        If Not IsPostBack Then
            Me.ViewState("VS_MyKey") = lFeeMatchID
            oFeeMatch.SetService(G_objService)
            ' A missing or non-positive key leaves the form blank for entering a new record.
            If G_objService.SB_MyVal(lFeeMatchID) > 0 Then
                If oFeeMatch.LoadFromDB(CInt(lFeeMatchID)) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oFeeMatch.ErrorMessage
                    Response.Write(oFeeMatch.ErrorMessage)
                End If
            Else
            End If
        Else
        End If
        ' Captions are set on every request, not only the first display.
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oFeeMatch.SetService(G_objService)
        ' Existing record: reload it first so fields the form does not show keep their stored
        ' values, then overlay the two form fields.
        If m_lKeyID > 0 Then
            If oFeeMatch.LoadFromDB(CInt(lFeeMatchID)) Then
                SaveToObj()
                If oFeeMatch.SaveToDB() Then
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.IsLoaded
                    PageAfterSaveInit(oFeeMatch.FeeMatchID, "", 1)
                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(oFeeMatch.ObjStatus) + "Save Data Error!" & oFeeMatch.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oFeeMatch.ErrorMessage & "Key=" & lFeeMatchID
            End If
        Else
            ' New record: only the two form fields are set before the insert, and
            ' PageAfterSaveInit gets 0 here where the update path passes 1.
            SaveToObj()
            If oFeeMatch.SaveToDB() Then
                PageAfterSaveInit(oFeeMatch.FeeMatchID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oFeeMatch.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        txtFeeMatchNameC.Value = oFeeMatch.FeeMatchNameC
        ctFeeMatchType.Value = oFeeMatch.FeeMatchType
    End Sub

    Private Sub SaveToObj()
        oFeeMatch.FeeMatchNameC = txtFeeMatchNameC.Value
        oFeeMatch.FeeMatchType = ctFeeMatchType.Value
    End Sub

    Private Sub PrvCheck()
        PageChkPrvObject(0, oFeeMatch)
        PageChkPrvForm(0)
    End Sub
End Class

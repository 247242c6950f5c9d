Option Strict On
Option Explicit On 

Imports System
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports AWFinance.ConstFinance


Public Class TMSSetCompNum
    Inherits AWWebSvrCtl.SysPageBase

    Public oRailWay As New AWFMSMain.WMSRailway
    Public strIDs As String
    ''' <summary>
    ''' -1 while nothing was saved in this request, 1 after a successful save, 2 after a failure
    ''' with the reason in m_strErrorMsg.
    ''' </summary>
    Public lOK As Integer = -1
    Public strMyTitle As String = "承运商实际赔偿数量"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read on every request, postbacks included, because BtnSave_ServerClick runs after
        ' Page_Load and relies on strIDs.
        strIDs = G_objService.SB_MyTrim(Me.Request.Item("MainKeys"))
        oRailWay.SetService(G_objService)

        If Not Page.IsPostBack Then
            If strIDs.Length > 0 Then
                ' Val reads only the leading number, so MainKeys "12,15" loads record 12 alone.
                If oRailWay.LoadFromDB(CInt(Val(strIDs))) Then
                    nmCompensateCount.Value = oRailWay.CompensateCount
                End If
            End If
        Else

        End If
        ' Set on postbacks too, before the click handler runs, so a save always stores the current
        ' time and parameter 101, whatever was posted.
        dtCompensateDate.Value = Now
        mtCompensatePersonNo.Value = G_objService.LG_GetParaStr(101)
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oRailWay.SetService(G_objService)
        ' Loaded again here because Page_Load loads the record only on the first request.
        If oRailWay.LoadFromDB(CInt(Val(strIDs))) Then
            oRailWay.CompensateCount = CDec(nmCompensateCount.Value)
            oRailWay.CompensateDate = dtCompensateDate.Value
            oRailWay.CompensatePersonNo = mtCompensatePersonNo.Value
            If Not oRailWay.SaveToDB Then
                lOK = 2
                m_strErrorMsg = "保存失败!" & oRailWay.ErrorMessage
                Return
            End If
        Else
            lOK = 2
            m_strErrorMsg = "保存失败!" & oRailWay.ErrorMessage
            Return
        End If

        lOK = 1
    End Sub
End Class

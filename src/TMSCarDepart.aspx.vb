' Code-behind for a page that marks a loaded truck bill as departed. On the first request,
' Page_Load defaults the date picker to now, loads the bill named by m_lKeyID and loads the first
' order node linked to it. The save click reloads the bill and requires status 30. It then sets
' the bill to 50 and moves its orders to 50. Next it stamps node steps 4 and 5 for the bill and
' for each order found in TrkTransBill, and writes a trace record. Results reach the user through
' m_strErrorMsg, and lok reports success.
Imports Tatium.AWTruckBase.trkDate
Imports Tatium.AWTruckBase.trkView
Imports System.Web.UI
Imports System.Data
Imports System.Data.sqlClient
Imports System.Security.Principal
Imports AWSysBase
Imports AWSysBase.Common
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports AWWebSvrCtl
Imports System.Web
Partial Public Class TMSCarDepart
    Inherits SysPageBase


    ''' <summary>
    ''' These service objects are new on each request. Page_Load gives them G_objService before the
    ''' click handler uses them, because ASP.NET raises Load before postback events.
    ''' </summary>
    Public oOBLNode As New Tatium.AWTruckMain.SvcOrderNode
    Public oTrkCarBill As New Tatium.AWTruckMain.TrkCarBill
    Public oTrkCarBill_Status As New Tatium.AWTruckMain.TrkCarBill_Status
    ''' <summary>
    ''' Starts at 0 on every request and becomes 1 only at the end of a completed departure.
    ''' </summary>
    Public lok As Integer = 0

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        oOBLNode.SetService(G_objService)
        oTrkCarBill.SetService(G_objService)
        oTrkCarBill_Status.SetService(G_objService)
        Dim m_iOldStatus As SysConst.SysObjStatusConstants
        If Not IsPostBack Then
            ' The picker defaults to now only on the first request. On postback it keeps the
            ' user's choice, which the save handler reads.
            dtOrderNode3Date.Value = Now()
            If m_lKeyID > 0 Then
                If oTrkCarBill.LoadFromDB(m_lKeyID) Then
                    '取节点信息
                    Dim strSQL = "select OrderNodeID from SvcOrderNode where TrkCarBillID=" & m_lKeyID
                    Dim dtData As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                    ' Only the first matching node row is loaded. With no rows, oOBLNode stays
                    ' unloaded and the page still shows.
                    If dtData.Rows.Count > 0 Then
                        oOBLNode.LoadFromDB(CInt(dtData.Rows(0).Item("OrderNodeID")))
                    End If

                    '显示数据
                    ShowFrObj()
                Else
                    ' The load error is kept in m_strErrorMsg and is also written straight into
                    ' the response.
                    m_strErrorMsg = "Load Data Error!" & oTrkCarBill.ErrorMessage
                    Response.Write(oTrkCarBill.ErrorMessage)
                End If
            Else
                m_strErrorMsg = "找不到订单信息Key=" & m_lKeyID
            End If
        End If

        ' Button text and tooltip come from caption ids 7004008 and 7004009 and are set on every
        ' request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub
    '保存
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' The trace object gets its own service here because Page_Load does not prepare it.
        Dim oTrace As New Tatium.AWTruckMain.TrkTrace
        oTrace.SetService(G_objService)
        Dim strSql As String = ""
        Dim dtData As DataTable = Nothing
        If m_lKeyID > 0 Then
            If oTrkCarBill.LoadFromDB(m_lKeyID) Then
                '检查状态
                If Not oTrkCarBill.CarBillStatus = 30 Then
                    m_strErrorMsg = "状态不为装车，无法保存"
                    Exit Sub
                End If
                ' Order statuses move to 50 and the node stamps are written only after the bill
                ' update below returns True.
                ' StowageDate takes the picked time, while CarActDepartDate takes the database
                ' server clock. The per-order stamps run only when this update returns True.
                If G_objService.DB_ExecUpdateSQL("Update TrkCarBill Set CarBillStatus=50,StowageFlag=1,StowageDate='" & CStr(dtOrderNode3Date.Value) & "',StowagePersonNo='" & G_objService.LG_GetParaStr(101).Replace("'", "''") & "',CarActDepartDate=GETDATE() Where TrkCarBillID =" & oTrkCarBill.TrkCarBillID, False) Then
                    ' Moves the bill's orders to status 50.
                    oTrkCarBill_Status.UpDateOrderStatus(m_lKeyID, 50)
                    '各个节点
                    oOBLNode.MakeEachSave(-1, m_lKeyID, 4, dtOrderNode3Date.Value, "")
                    oOBLNode.MakeEachSave(-1, m_lKeyID, 5, dtOrderNode3Date.Value, "")
                    '没有开单并且防止开单
                    strSql = ""
                    strSql += vbCrLf + "Select"
                    strSql += vbCrLf + vbTab + "TrkTransBill.OrderBillID"
                    strSql += vbCrLf + "From"
                    strSql += vbCrLf + vbTab + "TrkTransBill"
                    strSql += vbCrLf + "Where"
                    strSql += vbCrLf + vbTab + "TrkTransBill.TrkCarBillID=" & oTrkCarBill.TrkCarBillID
                    ' Each TrkTransBill row on this bill yields an OrderBillID, which SB_MyVal
                    ' converts before CInt. For example, two rows lead to four MakeEachSave calls.
                    dtData = G_objService.DB_ExecSelectSQLTable(strSql, False)
                    If dtData.Rows.Count > 0 Then
                        For i As Integer = 0 To dtData.Rows.Count - 1 Step 1
                            oOBLNode.MakeEachSave(CInt(G_objService.SB_MyVal(dtData.Rows(i).Item("OrderBillID"))), -1, 4, dtOrderNode3Date.Value, "")
                            oOBLNode.MakeEachSave(CInt(G_objService.SB_MyVal(dtData.Rows(i).Item("OrderBillID"))), -1, 5, dtOrderNode3Date.Value, "")
                        Next
                    End If
                Else
                    ' A failed bill update stops here, so no trace is written.
                    m_strErrorMsg = "发车失败！"
                    Exit Sub
                End If
                '自动生成LOG
                If oTrkCarBill.CarBillType = 1 Then
                    If oTrkCarBill.CarBillOpType = 1 Then
                        oTrace.TraceAddress = "运输发车 " & dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss") & "  " & oTrkCarBill.SubSiteNamec(oTrkCarBill.LocLoadNo)
                    Else
                        oTrace.TraceAddress = "运输发车 " & dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss") & "  " & oTrkCarBill.SubSiteNamec(oTrkCarBill.LocLoadNo)
                    End If
                Else
                    oTrace.TraceAddress = "运输发车 " & dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss") & "  " & oTrkCarBill.SubSiteNamec(oTrkCarBill.LocLoadNo)

                End If

                ' The trace is saved and lok set to 1 only when the bill update above returned
                ' True.
                oTrace.TrkCarBillID = m_lKeyID
                ' MakingDate and ShowDate use the web server clock, unlike CarActDepartDate, which
                ' was set from the database clock.
                oTrace.MakingDate = Now()
                oTrace.ShowDate = Now()
                oTrace.CurrOBLStatus = 1
                oTrace.CurrCBLStatus = 1
                oTrace.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oTrace.SaveToDB()
                m_strErrorMsg = "发车成功！"
                lok = 1
            Else
                ' Reached when the bill cannot be reloaded, so nothing is written to the database.
                m_strErrorMsg = "Save Data But Load Error!" & oTrkCarBill.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            m_strErrorMsg = "找不到订单信息Key=" & m_lKeyID
        End If

    End Sub

    '显示
    Private Sub ShowFrObj()

    End Sub

    '保存
    Private Sub SaveToObj()

    End Sub

End Class

Imports Tatium.SysInterface
Imports System.Web.UI.WebControls
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports Tatium.AWB2C

''' <summary>
''' Stamps a goods-traffic record (code, unit, person number and date) onto one or more railway
''' records whose IDs arrive as a comma-separated RailwayID request value. Page_Load binds the
''' shared WMSRailway object to the service and rereads the ID list on every request. On first load
''' it either fills default person and date values or sets an error message. The save handler loads
''' each listed record into that one object, copies the four form values onto it and saves it.
''' </summary>
Public Class TMSFreightRecord
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtGoodsTrafficRecordCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtGoodsTrafficRecordUnit As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtGoodsTrafficRecordPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtGoodsTrafficRecordDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    Dim oWMSRailway As New AWFMSMain.WMSRailway
    ''' <summary>
    ''' Set to 1 when the page has an outcome to report, either a missing ID list or a finished
    ''' save; otherwise it stays 0.
    ''' </summary>
    Public lok As Integer = 0
    Public strMsg As String = ""
    ''' <summary>
    ''' Refilled in Page_Load on every request, postbacks included, because the click handler runs
    ''' after Page_Load and splits this same string.
    ''' </summary>
    Dim strRailwayID As String = ""

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oWMSRailway.SetService(G_objService)
        strRailwayID = G_objService.SB_MyTrim(Request("RailwayID"))
        Dim intStatus As AWSysBase.SysConst.SysObjStatusConstants = AWSysBase.SysConst.SysObjStatusConstants.syOSDraft
        If Not IsPostBack Then
            If strRailwayID.Length > 0 Then
                ' Person defaults to a service parameter and date to the current time, only on
                ' first load and only when at least one ID was passed.
                mtGoodsTrafficRecordPersonNo.Value = G_objService.LG_GetParaStr(101)
                dtGoodsTrafficRecordDate.Value = Now()
            Else
                strMsg = "传输ID有误！"
                lok = 1
            End If
        End If
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' For "12,15" the count is 2, and the loop fetches items by 1-based position 1 and 2.
        Dim lCnt As Integer = G_objService.SB_SeperateGetCount(strRailwayID, ",")
        For i As Integer = 1 To lCnt
            Dim intRLCid As Integer = G_objService.SB_SeperateGetItem(strRailwayID, i, ",")
            ' IDs that fail to load are skipped without adding anything to strMsg.
            If oWMSRailway.LoadFromDB(intRLCid) Then
                oWMSRailway.GoodsTrafficRecordCode = txtGoodsTrafficRecordCode.Value
                oWMSRailway.GoodsTrafficRecordUnit = txtGoodsTrafficRecordUnit.Value
                oWMSRailway.GoodsTrafficRecordPersonNo = mtGoodsTrafficRecordPersonNo.Value
                oWMSRailway.GoodsTrafficRecordDate = dtGoodsTrafficRecordDate.Value
                If oWMSRailway.SaveToDB() = False Then
                    ' Failures are appended rather than ending the loop, so the remaining IDs are
                    ' still saved.
                    strMsg &= " 数据保存失败！" & oWMSRailway.ErrorMessage
                End If
            End If
        Next

        ' Set to 1 whether or not any save failed; only strMsg shows the difference.
        lok = 1


    End Sub

End Class

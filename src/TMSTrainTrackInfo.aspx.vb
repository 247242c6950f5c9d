Imports AWSysBase
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Public Class TMSTrainTrackInfo
    Inherits AWWebSvrCtl.SysPageBase
    Private oWMSRailway As New AWFMSMain.WMSRailway
    ''' <summary>
    ''' lok becomes 1 when the RailwayID is missing or once the save loop ends, and strMsg collects
    ''' the messages for those cases.
    ''' </summary>
    Public lok As Integer = 0
    Public strMsg As String = ""
    Dim strRailwayID As String = ""

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oWMSRailway.SetService(G_objService)
        ' RailwayID can hold several comma-separated IDs, and BtnSave_ServerClick splits them.
        strRailwayID = G_objService.SB_MyTrim(Request("RailwayID"))
        Dim lStatus As SysConst.SysObjStatusConstants = SysConst.SysObjStatusConstants.Draft
        If Not IsPostBack Then

            If strRailwayID.Length > 0 Then

                ' The tracing person and date defaults are filled only on the first load and only
                ' when IDs were passed.
                mtTracePersonNo.Value = G_objService.LG_GetParaStr(101)
                dtTraceDate.Value = Now


            Else
                strMsg = "传输ID有误！"
                lok = 1
            End If

        End If
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As System.Object, e As System.EventArgs) Handles BtnSave.ServerClick
        ' Items are counted from 1, so "5,7" gives a count of 2 and loads IDs 5 and 7 in turn. The
        ' same trace note, person and date are written to each one.
        Dim lcount As Integer = G_objService.SB_SeperateGetCount(strRailwayID, ",")
        For i As Integer = 1 To lcount
            Dim MyID As Integer = G_objService.SB_SeperateGetItem(strRailwayID, i, ",")
            ' IDs that fail to load are skipped with no message. Only failed saves add text to
            ' strMsg.
            If oWMSRailway.LoadFromDB(MyID) Then
                oWMSRailway.TraceNote = txtTraceNote.Value
                oWMSRailway.TracePersonNo = mtTracePersonNo.Value
                oWMSRailway.TraceDate = dtTraceDate.Value
                If oWMSRailway.SaveToDB() Then

                Else
                    strMsg += " 数据保存失败！" & oWMSRailway.ErrorMessage
                End If
            End If
        Next
        ' lok is set to 1 even when some saves failed, so strMsg is the only sign of a partial
        ' failure.
        lok = 1

    End Sub
End Class

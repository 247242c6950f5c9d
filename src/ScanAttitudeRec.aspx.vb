Imports AWCRMBase
Imports AWSvcMain
Imports AWFMSMain
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page

Public Class ScanAttitudeRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oOBL As New SvcCBWholeBill
    Private oPrc As New SvcOrderProcess
    Public strOrderBillCode As String
    Public lOrderProcessID As Integer
    Public lOrderBillID As Integer
    Public strUID As String = ""
    Public bSaveOK As Boolean = False

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Me.m_bCheckLogin = False
    End Sub

    ''' <summary>
    ''' Fields are read again on every request, including postbacks, so the click handler below has
    ''' the IDs and UID.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        lOrderProcessID = G_objService.SB_MyVal(Request("OrderProcessID"))
        strUID = G_objService.SB_MyTrim(Request("UID"))
        If Not IsPostBack Then
        Else

        End If
    End Sub

    ''' <summary>
    ''' Loads the process record, copies the three rating choices and the note into it, stamps the
    ''' scorer and the time, and saves it. bSaveOK turns True only when both the load and the save
    ''' succeed, and stays False otherwise.
    ''' </summary>
    Private Sub ImageButton1_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageButton1.Click
        ' The service must be attached before LoadFromDB can read the record.
        oPrc.SetService(G_objService)
        If oPrc.LoadFromDB(lOrderProcessID) Then
            oPrc.SvcAttitudeFlag = G_objService.SB_MyVal(RdbSvcAttitudeFlag.SelectedValue)
            oPrc.SvcQualityFlag = G_objService.SB_MyVal(RdbSvcQualityFlag.SelectedValue)
            oPrc.SvcScoreFlag = G_objService.SB_MyVal(RdbSvcScoreFlag.SelectedValue)
            oPrc.PrcNote = txtPrcNote.Value
            ' Now is the server's local time, not the client's.
            oPrc.SvcScoreDate = Now
            oPrc.SvcScorePersonNo = strUID
            If oPrc.SaveToDB() Then
                bSaveOK = True
            End If
        End If
    End Sub

End Class

Imports AWSvcMain
Imports AWFMSMain
Imports AWWebSvrCtl
Imports Tatium.SysInterface

Public Class ScanDriverOPRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oOBL As New SvcCBWholeBill
    ''' <summary>
    ''' Process row shared by Page_Load and the three save handlers; a new page instance is built
    ''' for each request, so each handler reloads the row by lOrderProcessID before changing it.
    ''' </summary>
    Private oPrc As New SvcOrderProcess
    Public strOrderBillCode As String
    Public lOrderProcessID As Integer
    Public lOrderBillID As Integer
    Public strUID As String = ""
    Public bSaveOK As Boolean = False
#Region " Web 窗体设计器生成的代码 "

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '*** Do not change this at all.Disabled check Login !!! ***
        m_bCheckLogin = False
    End Sub

#End Region

    ''' <summary>
    ''' The ids and UID are read on every request, postbacks included, because ASP.NET runs
    ''' Page_Load before the button click handlers, and those handlers rely on lOrderProcessID and
    ''' strUID.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        lOrderProcessID = G_objService.SB_MyVal(Request("OrderProcessID"))
        strUID = G_objService.SB_MyTrim(Request("UID"))
        If Not IsPostBack Then
            oOBL.SetService(G_objService)
            ' A bill that fails to load only leaves the bill code box empty; the process row is
            ' still loaded below.
            If oOBL.LoadFromDB(lOrderBillID) Then
                Me.txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
            End If
            oPrc.SetService(G_objService)
            If oPrc.LoadFromDB(lOrderProcessID) Then
                Me.ctBillStatus.Value = oPrc.BillStatus
                Me.dtBeginDate.Value = oPrc.BeginDate
                Me.txtWorkCode.Value = oPrc.WorkCode
                Me.txtProcessNote.Value = oPrc.ProcessNote
                Me.txtSubWorkCode.Value = oPrc.SubWorkCode
                Me.dtOverDate.Value = oPrc.OverDate
                Me.txtOverNote.Value = oPrc.OverNote
                Me.txtPrcContact.Value = oPrc.PrcContact
                Me.txtPrcTel.Value = oPrc.PrcTel
                Me.txtPrcAddr.Value = oPrc.PrcAddr
                Me.dtArriveDate.Value = oPrc.ArriveDate
                Me.txtArriveNote.Value = oPrc.ArriveNote
                Me.dtBeginDate.Value = oPrc.BeginDate
                Me.txtScheduleNote.Value = oPrc.ScheduleNote
                ' A date later than 1900-01-01 counts as already recorded, so that step's save
                ' button is hidden and its inputs are locked; an unset date is prefilled with the
                ' current time instead. The same test repeats below for BeginDate and OverDate.
                If oPrc.ArriveDate > CDate("1900-01-01") Then
                    Me.ImageButton1.Visible = False
                    Me.txtSubWorkCode.Locked = True
                    Me.dtArriveDate.Locked = True
                    Me.txtArriveNote.Locked = True
                Else
                    Me.dtArriveDate.Value = Now()
                End If

                If oPrc.BeginDate > CDate("1900-01-01") Then
                    Me.ImageButton2.Visible = False
                    Me.txtProcessNote.Locked = True
                    dtBeginDate.Locked = True
                Else
                    Me.dtBeginDate.Value = Now()
                End If

                If oPrc.OverDate > CDate("1900-01-01") Then
                    ImageButton3.Visible = False
                    dtOverDate.Locked = True
                    txtOverNote.Locked = True
                Else
                    Me.dtOverDate.Value = Now()
                End If
            End If

        Else

        End If
    End Sub

    ''' <summary>
    ''' Saves the arrival step: reload the row, copy the arrival time, note and sub work code from
    ''' the form, then save; bSaveOK becomes True only when the row loads and SaveToDB succeeds.
    ''' </summary>
    Private Sub ImageButton1_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageButton1.Click
        oPrc.SetService(G_objService)
        If oPrc.LoadFromDB(lOrderProcessID) Then
            oPrc.ArriveDate = Me.dtArriveDate.Value
            oPrc.ArriveNote = Me.txtArriveNote.Value
            oPrc.SubWorkCode = Me.txtSubWorkCode.Value
            If oPrc.SaveToDB Then
                bSaveOK = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same load, copy and save order as the arrival handler, applied to the start time and process
    ''' note.
    ''' </summary>
    Private Sub ImageButton2_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageButton2.Click
        oPrc.SetService(G_objService)
        If oPrc.LoadFromDB(lOrderProcessID) Then
            oPrc.BeginDate = Me.dtBeginDate.Value
            ' The start and finish steps stamp the driver UID from the query string; the arrival
            ' step records no person.
            oPrc.BeginPersonNo = strUID
            oPrc.ProcessNote = Me.txtProcessNote.Value
            If oPrc.SaveToDB Then
                bSaveOK = True
            End If
        End If
    End Sub

    Private Sub ImageButton3_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageButton3.Click
        oPrc.SetService(G_objService)
        If oPrc.LoadFromDB(lOrderProcessID) Then
            oPrc.OverDate = Me.dtOverDate.Value
            oPrc.OverNote = Me.txtOverNote.Value
            oPrc.OverPersonNo = strUID
            ' Only the finish step also sets OverFlag, marking the process as Audited.
            oPrc.OverFlag = StatusEnum.CommitStatus.Audited
            If oPrc.SaveToDB Then
                bSaveOK = True
            End If
        End If
    End Sub
End Class

' Edits one truck accident record. Page_Load reads MainKey, OrderBillID, CarBillID and Type from
' the request and binds the service to the business objects. On the first request it either loads
' the record named by MainKey or sets defaults for a new one, then copies the values to the
' controls through ShowFrObj. BtnSave_ServerClick runs the other way: SaveToObj copies the
' controls into the object, SaveToDB writes it, and the linked TrkCarBill row is set to CarType=1.
' Whether strKey is empty decides between insert and update in both handlers.
Imports Tatium.AWTruckBase
Imports Tatium.AWTruckMain

Public Class TrkAccidentRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Each request builds a new object, so SetService must be called before any load or save; the
    ''' save handler calls it again for that reason.
    ''' </summary>
    Public oTrkAccident As New Fennoza.AWTruckMain.TrkAccident
    Public oOBL As New TrkOrderBill
    Public oTrkCarBill As New Tatium.AWTruckMain.TrkCarBill
    ''' <summary>
    ''' An empty value means a new record. A non-empty value must be an integer, because both
    ''' handlers pass it through CInt.
    ''' </summary>
    Public strKey As String
    ''' <summary>
    ''' Stays -1 unless OrderBillID is supplied. It is used only on insert, to look up the order
    ''' bill.
    ''' </summary>
    Public LOBLID As Int32 = -1
    Public lCarID As Int32 = -1
    Public lType As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' This is read on every request, including postbacks, so the save handler can tell an
        ' update from an insert.
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        If G_objService.SB_MyTrim(Request("OrderBillID")) <> "" Then
            LOBLID = G_objService.SB_MyTrim(Request("OrderBillID"))
            ' Limits the picker's query to transport bills of this order. For example,
            ' OrderBillID=57 gives "And TrkTransBill.OrderBillID=57".
            ctAcdToPerson2.AttSQL = "And TrkTransBill.OrderBillID=" & LOBLID
        End If
        If G_objService.SB_MyTrim(Request("CarBillID")) <> "" Then
            lCarID = G_objService.SB_MyTrim(Request("CarBillID"))
        End If
        If G_objService.SB_MyTrim(Request("Type")) <> "" Then
            lType = G_objService.SB_MyTrim(Request("Type"))
        End If
        If lType = 99 Then PageLockForm()
        oTrkAccident.SetService(G_objService)
        oOBL.SetService(G_objService)
        oTrkCarBill.SetService(G_objService)
        ' Fields are filled only on the first request. On a postback the controls keep their
        ' posted values, so reloading here would overwrite the user's edits.
        If Not IsPostBack Then
            If strKey.Length > 0 Then
                If oTrkAccident.LoadFromDB(CInt(strKey)) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oTrkAccident.ErrorMessage
                    ' A load failure is both kept in m_strErrorMsg and written straight into the
                    ' response.
                    Response.Write(oTrkAccident.ErrorMessage)
                End If
            Else
                ' For a new record, ShowFrObj pushes these defaults and the object's other initial
                ' values to the controls. ctAcdLevel is then forced to 4 afterwards, which
                ' overrides the object's level.
                oTrkAccident.MakingDate = Now()
                oTrkAccident.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
                ctAcdLevel.Value = 4
            End If
        End If
        ctAcdToPerson2.SelPara = "CustomerNo"
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        m_lInputChkIdx = 40013
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oTrkAccident.SetService(G_objService)
        ' The update path reloads the stored row first, so any fields the form does not cover keep
        ' their database values. The form values then overwrite the rest.
        If strKey.Length > 0 Then
            If oTrkAccident.LoadFromDB(CInt(strKey)) Then
                SaveToObj()
                If oTrkAccident.SaveToDB Then
                    ' Runs only after a successful save. If TrkCarBillID is 0 or -1, no car bill
                    ' row is touched.
                    If oTrkAccident.TrkCarBillID > 0 Then
                        G_objService.DB_ExecUpdateSQL("Update TrkCarBill Set CarType=1 Where TrkCarBillID=" & oTrkAccident.TrkCarBillID, False)
                    End If
                    ' The update path only resets the object status in ViewState, while the insert
                    ' path calls PageAfterSaveInit instead.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.objNone
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oTrkAccident.ObjStatus)) & "Save Data Error!" & oTrkAccident.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oTrkAccident.ErrorMessage & "Key=" & strKey
            End If
        Else
            ' The issue person and date are set only on insert, and before SaveToObj. SaveToObj
            ' does not assign them, so they persist.
            oTrkAccident.AcdIssuePsnNo = G_objService.LG_GetParaStr(101)
            oTrkAccident.AcdIssueDate = Now()
            SaveToObj()
            ' If LOBLID is still -1 or no order bill loads, the accident is saved with OrderBillID
            ' -1.
            If oOBL.LoadFromDB(LOBLID) Then
                oTrkAccident.OrderBillID = oOBL.Obj_OrderBill.OrderBillID
            Else
                oTrkAccident.OrderBillID = -1
            End If
            If oTrkAccident.SaveToDB Then
                If oTrkAccident.TrkCarBillID > 0 Then
                    G_objService.DB_ExecUpdateSQL("Update TrkCarBill Set CarType=1 Where TrkCarBillID=" & oTrkAccident.TrkCarBillID, False)
                End If
                ' This receives the TrkAccidentID of the newly saved row.
                PageAfterSaveInit(oTrkAccident.TrkAccidentID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oTrkAccident.ErrorMessage
            End If
        End If

    End Sub

#Region "数据处理函数"
    ''' <summary>
    ''' Copies fields one to one into the controls and mirrors SaveToObj. Any new field must be
    ''' added to both methods.
    ''' </summary>
    Private Sub ShowFrObj()
        CtlAcdEventNo.Value = oTrkAccident.AcdEventNo
        txtAcdDescription.Value = oTrkAccident.AcdDescription
        dtAcdHappenDate.Value = oTrkAccident.AcdHappenDate
        ctAcdLevel.Value = oTrkAccident.AcdLevel
        ctAcdInnerType.Value = oTrkAccident.AcdInnerType
        ctAcdStatusType.Value = oTrkAccident.AcdStatusType
        ctAcdGenerateType.Value = oTrkAccident.AcdGenerateType
        txtVehicleNo.Value = oTrkAccident.VehicleNo
        txtAcdMakAddress.Value = oTrkAccident.AcdMakAddress
        mtAcdToPerson1.Value = oTrkAccident.AcdToPerson1
        txtAcdToCompany1.Value = oTrkAccident.AcdToCompany1
        mtAcdOverPersonNo.Value = oTrkAccident.AcdOverPersonNo
        dtAcdOverDate.Value = oTrkAccident.AcdOverDate
        txtAcdAnalysis.Value = oTrkAccident.AcdAnalysis
        txtAcdNote.Value = oTrkAccident.AcdNote
        txtAcdComplaint.Value = oTrkAccident.AcdComplaint
        txtAcdCmpSource.Value = oTrkAccident.AcdCmpSource
        txtAcdFlowCode.Value = oTrkAccident.AcdFlowCode
        txtxAcdSpecialNote.Value = oTrkAccident.AcdSpecialNote
        txtAcdMstCode.Value = oTrkAccident.AcdMstCode
        txtAcdSubCode.Value = oTrkAccident.AcdSubCode
        txtAcdAdvise.Value = oTrkAccident.AcdAdvise
        mtMakingPersonNo.Value = oTrkAccident.MakingPersonNo
        dtMakingDate.Value = oTrkAccident.MakingDate
        txtAcdResult.Value = oTrkAccident.AcdResult
        txtDeduction.Value = oTrkAccident.Deduction
        txtAcdToCompany2.Value = oTrkAccident.AcdToCompany2
        ' A TrkCarBillID of -1 leaves the picker at its initial value.
        If oTrkAccident.TrkCarBillID > -1 Then
            ctAcdToPerson2.Value = oTrkAccident.TrkCarBillID
        End If
        txtAcdToPerson2.Value = oTrkAccident.AcdToPerson2
    End Sub
    ''' <summary>
    ''' The issue person and issue date are not copied here, so an update keeps their stored values.
    ''' </summary>
    Private Sub SaveToObj()
        oTrkAccident.AcdEventNo = CtlAcdEventNo.Value
        oTrkAccident.AcdDescription = txtAcdDescription.Value
        oTrkAccident.AcdHappenDate = dtAcdHappenDate.Value
        oTrkAccident.AcdLevel = ctAcdLevel.Value
        oTrkAccident.AcdInnerType = ctAcdInnerType.Value
        oTrkAccident.AcdStatusType = ctAcdStatusType.Value
        oTrkAccident.AcdGenerateType = ctAcdGenerateType.Value
        oTrkAccident.VehicleNo = txtVehicleNo.Value
        oTrkAccident.AcdMakAddress = txtAcdMakAddress.Value
        oTrkAccident.AcdToPerson1 = mtAcdToPerson1.Value
        oTrkAccident.AcdToCompany1 = txtAcdToCompany1.Value
        oTrkAccident.AcdOverPersonNo = mtAcdOverPersonNo.Value
        oTrkAccident.AcdOverDate = dtAcdOverDate.Value
        oTrkAccident.AcdAnalysis = txtAcdAnalysis.Value
        oTrkAccident.AcdNote = txtAcdNote.Value
        oTrkAccident.AcdAdvise = txtAcdAdvise.Value
        oTrkAccident.MakingPersonNo = mtMakingPersonNo.Value
        oTrkAccident.MakingDate = dtMakingDate.Value
        oTrkAccident.AcdComplaint = txtAcdComplaint.Value
        oTrkAccident.AcdCmpSource = txtAcdCmpSource.Value
        oTrkAccident.AcdFlowCode = txtAcdFlowCode.Value
        oTrkAccident.AcdSpecialNote = txtxAcdSpecialNote.Value
        oTrkAccident.AcdMstCode = txtAcdMstCode.Value
        oTrkAccident.AcdSubCode = txtAcdSubCode.Value
        oTrkAccident.AcdResult = txtAcdResult.Value
        oTrkAccident.Deduction = txtDeduction.Value
        oTrkAccident.AcdToCompany2 = txtAcdToCompany2.Value
        ' An empty picker leaves TrkCarBillID as it was, either loaded or at its initial value.
        ' Clearing the picker therefore does not unlink a car bill.
        If ctAcdToPerson2.Value.Length > 0 Then
            oTrkAccident.TrkCarBillID = ctAcdToPerson2.Value
        End If
        oTrkAccident.AcdToPerson2 = txtAcdToPerson2.Value
    End Sub
#End Region

End Class

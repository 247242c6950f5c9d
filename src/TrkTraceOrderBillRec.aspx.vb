' Shows and saves one tracking entry tied to an order bill, and moves that bill's status forward
' when the entry is saved. Page_Load reads the query-string keys and fills the form on the first
' request. It fills from the stored entry when MainKey is given, and otherwise from the order bill
' plus defaults. BtnSave_ServerClick copies the form into oTrkTrace through SaveToObj and saves
' it. It then updates the linked order bill. ShowFrObj and SaveToObj are mirror copies between the
' entity and the controls.
Imports AWSysBase.SysConst
Imports AWWebSvrCtl.CustomControls
Imports AWWebSvrCtl
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class TrkTraceOrderBillRec
    Inherits SysPageBase
    ''' <summary>
    ''' Both objects are rebuilt on every request, so nothing carries across postbacks except the
    ''' form controls and ViewState.
    ''' </summary>
    Public oTrkTrace As New Tatium.AWTruckMain.TrkTrace
    Public oOBL As New Tatium.AWTruckMain.TrkOrderBill
    ''' <summary>
    ''' These three query-string values are trimmed but left as strings, and are converted with CInt
    ''' only where they are used.
    ''' </summary>
    Public strKey As String
    Public lOBLID As String
    Public lType As String


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        strKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        lOBLID = G_objService.SB_MyTrim(Request.Item("OrderBillID"))
        lType = G_objService.SB_MyTrim(Request.Item("Type"))

        ' SetService runs on every request, postbacks included, before any LoadFromDB or SaveToDB
        ' call; BtnSave_ServerClick relies on oOBL having been set up here.
        oTrkTrace.SetService(G_objService)
        oOBL.SetService(G_objService)

        If Not Page.IsPostBack Then
            ' A non-empty MainKey means an existing entry is being edited, and its order bill code
            ' is shown read from the entry's OrderBillID.
            If strKey.Length > 0 Then
                If (oTrkTrace.LoadFromDB(CInt(strKey))) Then
                    If Me.oOBL.Obj_OrderBill.LoadFromDB(oTrkTrace.OrderBillID) Then
                        Me.txtOrderBillCode.Value = Me.oOBL.Obj_OrderBill.OrderBillCode
                    End If
                    Call ShowFrObj()
                Else
                    Me.m_strErrorMsg = "Load Data Error!" & oTrkTrace.ErrorMessage
                    Response.Write(oTrkTrace.ErrorMessage)
                End If
            Else
                ' Without MainKey this is a new entry; the given order bill provides the current
                ' status, the bill ID and the code shown.
                If lOBLID.Length > 0 Then
                    If Me.oOBL.Obj_OrderBill.LoadFromDB(CInt(lOBLID)) Then
                        oTrkTrace.CurrOBLStatus = Me.oOBL.Obj_OrderBill.StatusOrderBillType
                        oTrkTrace.OrderBillID = Me.oOBL.Obj_OrderBill.OrderBillID
                        Me.txtOrderBillCode.Value = Me.oOBL.Obj_OrderBill.OrderBillCode
                    End If
                End If


                ' Both dates default to the current time, and the maker number comes from the
                ' service's parameter 101.
                oTrkTrace.ShowDate = Now()
                oTrkTrace.MakingDate = Now()
                oTrkTrace.MakingPersonNo = G_objService.LG_GetParaStr(101)
                Call ShowFrObj()
            End If
        End If

        ' The button caption and tooltip are set on every request, not only the first.
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oTrkTrace.SetService(G_objService)
        ' Event handlers run after Page_Load, so strKey and lOBLID already hold this request's
        ' query-string values here.
        If strKey.Length > 0 Then
            ' The entry is reloaded before the form values are copied in, so fields the form does
            ' not show keep their stored values.
            If (oTrkTrace.LoadFromDB(CInt(strKey))) Then
                Call SaveToObj()
                If (oTrkTrace.SaveToDB()) Then

                    ' When OrderBillID is not in the query string, the saved entry's order bill is
                    ' used.
                    If lOBLID.Length = 0 Then lOBLID = CStr(oTrkTrace.OrderBillID)
                    If Me.oOBL.LoadFromDB(CInt(lOBLID)) Then
                        Dim strVisType As String = CStr(oTrkTrace.TraceVisType)
                        Dim oStatusOBL As New Tatium.AWTruckMain.TrkOrderBill
                        oStatusOBL.SetService(G_objService)
                        ' In edit mode the visit type picks the order-bill action: "50" calls
                        ' MakeStatusLongDepart, and "200" sets status 200 and PortOverDate to the
                        ' show date; any other value changes only the save below.
                        Select Case strVisType
                            Case "50"
                                oStatusOBL.MakeStatusLongDepart(CInt(lOBLID), Nothing)
                            Case "200"
                                Me.oOBL.Obj_OrderBill.StatusOrderBillType = 200
                                Me.oOBL.Obj_OrderBill.PortOverDate = oTrkTrace.ShowDate
                                oStatusOBL.MakeStatusSendSignAll(CInt(lOBLID), Nothing)
                        End Select
                        ' Persists the in-memory changes made at the "200" case, after the
                        ' separate status object has done its own update.
                        Me.oOBL.SaveToDB()
                    End If

                    Me.m_strErrorMsg = "修改成功！"
                    ' Marks the page state as editing once an update has succeeded.
                    Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.ObjStatusEdit
                Else
                    Me.m_strErrorMsg = "objStatus=" & Convert.ToString(oTrkTrace.ObjStatus) & "Save Data Error!" & oTrkTrace.ErrorMessage
                End If
            Else
                Me.m_strErrorMsg = "Save Data But Load Error!" & oTrkTrace.ErrorMessage & "Key=" & strKey
            End If
        Else
            ' For a new entry the order bill must load before the entry is saved, because its ID
            ' is copied into the entry first.
            Call SaveToObj()
            If Me.oOBL.LoadFromDB(CInt(lOBLID)) Then
                oTrkTrace.OrderBillID = Me.oOBL.Obj_OrderBill.OrderBillID
                If (oTrkTrace.SaveToDB()) Then
                    ' Unlike the edit path, the branch here is chosen by the current order-bill
                    ' status picked on the form, not by the visit type.
                    Dim strOBLStatus As String = CStr(oTrkTrace.CurrOBLStatus)
                    Dim oStatusOBL As New Tatium.AWTruckMain.TrkOrderBill
                    oStatusOBL.SetService(G_objService)
                    Select Case strOBLStatus
                        Case "50"
                            oStatusOBL.MakeStatusLongDepart(CInt(lOBLID), Nothing)
                        Case "200"
                            Me.oOBL.Obj_OrderBill.StatusOrderBillType = 200
                            Me.oOBL.Obj_OrderBill.PortOverDate = oTrkTrace.ShowDate
                            oStatusOBL.MakeStatusSendSignAll(CInt(lOBLID), Nothing)
                    End Select
                    Me.oOBL.SaveToDB()
                    Me.m_strErrorMsg = "新增成功！"
                Else
                    Me.m_strErrorMsg = "Save Data Error!" & oTrkTrace.ErrorMessage
                End If
            End If

        End If
    End Sub

    Private Sub ShowFrObj()
        Me.ctCurrOBLStatus.Value = oTrkTrace.CurrOBLStatus
        Me.ctTraceVisType.Value = oTrkTrace.TraceVisType
        ' The entity holds coordinates as Decimal and the controls as Double; SaveToObj converts
        ' them back.
        Me.nmTrcLongitude.Value = Convert.ToDouble(oTrkTrace.TrcLongitude)
        Me.nmTrcLatitude.Value = Convert.ToDouble(oTrkTrace.TrcLatitude)
        Me.mtMakingPersonNo.Value = oTrkTrace.MakingPersonNo
        Me.txtTraceAddress.Value = oTrkTrace.TraceAddress
        Me.dtMakingDate.Value = oTrkTrace.MakingDate
        Me.dtShowDate.Value = oTrkTrace.ShowDate
        Me.txtTraceNote.Value = oTrkTrace.TraceNote
    End Sub

    Private Sub SaveToObj()
        oTrkTrace.CurrOBLStatus = Me.ctCurrOBLStatus.Value
        oTrkTrace.TraceVisType = Me.ctTraceVisType.Value
        oTrkTrace.TrcLongitude = Convert.ToDecimal(Me.nmTrcLongitude.Value)
        oTrkTrace.TrcLatitude = Convert.ToDecimal(Me.nmTrcLatitude.Value)
        oTrkTrace.MakingPersonNo = Me.mtMakingPersonNo.Value
        oTrkTrace.TraceAddress = Me.txtTraceAddress.Value
        oTrkTrace.MakingDate = Me.dtMakingDate.Value
        oTrkTrace.ShowDate = Me.dtShowDate.Value
        oTrkTrace.TraceNote = Me.txtTraceNote.Value
    End Sub
End Class

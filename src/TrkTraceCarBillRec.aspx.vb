Imports Tatium.AWTruckBase
Imports Tatium.AWTruckMain

Partial Public Class TrkTraceCarBillRec
    Inherits AWWebSvrCtl.SysPageBase
#Region "变量定义"

    Public oTrkTrace As New Tatium.AWTruckMain.TrkTrace
    Public oTrkCarBill As New Tatium.AWTruckMain.TrkCarBill
    Public strKey As String
    Public lCarID As String
    Public lType As String
#End Region
#Region "页面初始化"
    '------------------------------------------------------------
    ' 页面主入口
    ' 功能：加入对错误、消息的控制代码
    '        把所有逻辑判断处理都放在自己的过程中
    '------------------------------------------------------------
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' These are read again on every request, postbacks included, so BtnSave_ServerClick sees
        ' the same key and car bill id that Page_Load used; a non-empty strKey means an existing
        ' trace is being edited, otherwise a new trace is being added.
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        lCarID = G_objService.SB_MyTrim(Request("CarBillID"))
        lType = G_objService.SB_MyTrim(Request("Type"))

        ' The service has to be set on both objects before any LoadFromDB call below.
        oTrkTrace.SetService(G_objService)
        oTrkCarBill.SetService(G_objService)

        ' The form is filled only on the first request; on a postback the controls keep their
        ' posted values, which SaveToObj later reads.
        If IsPostBack = False Then
            If strKey.Length > 0 Then
                ' Edit path: the trace is loaded first because its TrkCarBillID is what locates
                ' the car bill; if the car bill fails to load, only the flow number stays blank.
                If oTrkTrace.LoadFromDB(CInt(strKey)) Then
                    If (oTrkCarBill.LoadFromDB(oTrkTrace.TrkCarBillID)) Then
                        txtCarBillFlowNo.Value = oTrkCarBill.CarBillFlowNo
                    End If
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oTrkTrace.ErrorMessage
                    Response.Write(oTrkTrace.ErrorMessage)
                End If
            Else
                ' New path: the form is prefilled from the car bill named by CarBillID, and the
                ' bill's id is stored on the still unsaved trace.
                If lCarID.Length > 0 Then
                    If (oTrkCarBill.LoadFromDB(CInt(lCarID))) Then
                        txtCarBillFlowNo.Value = oTrkCarBill.CarBillFlowNo
                        ctCurrCBLStatus.Value = oTrkCarBill.CarBillStatus
                        oTrkTrace.TrkCarBillID = oTrkCarBill.TrkCarBillID
                    End If
                End If
                ShowFrObj()
                ' These run after ShowFrObj so the current time and the parameter value replace
                ' what ShowFrObj copied from the empty trace.
                dtMakingDate.Value = Now()
                dtShowDate.Value = Now()
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
            End If
        End If


        ' These settings run on every request, not only the first one.
        m_lInputChkIdx = 40012
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        CtlTabExt1.FormPageIndex = 3002
        CtlTabExt1.TabPara(0) = strKey

    End Sub
#End Region
#Region "存取方法"
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        oTrkTrace.SetService(G_objService)

        ' Both checks run before any database access, so a rejected save leaves nothing written.
        If txtTraceAddress.Value.Length <= 0 Then
            m_strErrorMsg = "地址不可为空！"
            Exit Sub

        End If
        If ctCurrCBLStatus.Value = 0 Then
            m_strErrorMsg = "跟踪状态不可为空！"
            Exit Sub

        End If

        If strKey.Length > 0 Then
            ' The trace is reloaded because a new page instance starts with a fresh object;
            ' SaveToObj then overwrites only the form fields, so other stored values are kept.
            If oTrkTrace.LoadFromDB(CInt(strKey)) Then
                SaveToObj()
                If oTrkTrace.SaveToDB Then
                    m_strErrorMsg = "修改成功"
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.objStatusEdit
                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(CInt(oTrkTrace.ObjStatus)) + "Save Data Error!" + oTrkTrace.ErrorMessage
                    Exit Sub
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oTrkTrace.ErrorMessage + "Key=" + strKey
                Exit Sub
            End If
        Else
            SaveToObj()
            ' The car bill is loaded again here because Page_Load does not load it on a postback.
            If lCarID.Length > 0 AndAlso oTrkCarBill.LoadFromDB(CInt(lCarID)) Then
                oTrkTrace.TrkCarBillID = oTrkCarBill.TrkCarBillID
            End If
            If oTrkTrace.SaveToDB Then
                m_strErrorMsg = "新增成功"
            Else
                m_strErrorMsg = "Save Data Error!" + oTrkTrace.ErrorMessage
                Exit Sub
            End If

        End If

        ' After the car bill trace is saved, one more trace is saved for each order on a
        ' TrkTransBill row of that car bill; for example, three rows give three extra saves.
        Dim strSql As String = ""
        Dim dtOrderIDs As DataTable = Nothing
        Dim dt As DataTable = Nothing
        strSql = "Select TrkTransBill.OrderBillID " +
                 " From TrkTransBill Where TrkTransBill.TrkCarBillID =" & oTrkTrace.TrkCarBillID
        dtOrderIDs = G_objService.DB_ExecSelectSQLTable(strSql, False)

        If (dtOrderIDs.Rows.Count > 0) Then
            For i As Integer = 0 To dtOrderIDs.Rows.Count - 1
                ' Each copy is rebuilt from the form, then the chosen status moves from the car
                ' bill field to the order field and the car bill status is set to 0.
                oTrkTrace.ClearData(False)
                SaveToObj()
                oTrkTrace.OrderBillID = CInt(dtOrderIDs.Rows(i).Item("OrderBillID"))
                oTrkTrace.CurrOBLStatus = oTrkTrace.CurrCBLStatus
                oTrkTrace.CurrCBLStatus = 0
                oTrkTrace.SaveToDB()
            Next

        End If


    End Sub
#End Region
#Region "辅助方法"
    ''' <summary>
    ''' Copies trace fields into the controls; SaveToObj does the reverse, and the two field lists
    ''' must stay in step.
    ''' </summary>
    Private Sub ShowFrObj()
        ctCurrCBLStatus.Value = (oTrkTrace.CurrCBLStatus)
        ctTraceVisType.Value = (oTrkTrace.TraceVisType)
        nmTrcLongitude.Value = (oTrkTrace.TrcLongitude)
        nmTrcLatitude.Value = (oTrkTrace.TrcLatitude)
        mtMakingPersonNo.Value = (oTrkTrace.MakingPersonNo)
        txtTraceAddress.Value = (oTrkTrace.TraceAddress)
        dtMakingDate.Value = (oTrkTrace.MakingDate)
        dtShowDate.Value = (oTrkTrace.ShowDate)
        txtTraceNote.Value = (oTrkTrace.TraceNote)
  
    End Sub

    ''' <summary>
    ''' Reads the posted control values into oTrkTrace; it sets no key or id fields, so callers set
    ''' TrkCarBillID and OrderBillID themselves.
    ''' </summary>
    Private Sub SaveToObj()
        oTrkTrace.CurrCBLStatus = ctCurrCBLStatus.Value
        oTrkTrace.TraceVisType = ctTraceVisType.Value
        oTrkTrace.TrcLongitude = nmTrcLongitude.Value
        oTrkTrace.TrcLatitude = nmTrcLatitude.Value
        oTrkTrace.MakingPersonNo = mtMakingPersonNo.Value
        oTrkTrace.TraceAddress = txtTraceAddress.Value
        oTrkTrace.MakingDate = dtMakingDate.Value
        oTrkTrace.ShowDate = dtShowDate.Value
        oTrkTrace.TraceNote = txtTraceNote.Value
   
    End Sub
#End Region
End Class

' Loads, edits and saves one whole-truck bill (oTrkCB) whose key comes from the "MainKey" request
' value. On a first request an existing bill is loaded and shown, or a new one gets default
' operator, time and code. Saving copies the form into the same object through SaveToObj and then
' updates or inserts it. An update also pushes the planned departure date onto each SvcTruckBill
' row linked to the bill. On every request, users in group 38 get a locked form.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSysBase.SysConst.SysObjStatusConstants
Imports AWFMSMain
Imports AWWebSvrCtl.CustomControls
Imports AWSysBase.SysConst


Public Class FMSTruckRec
    Inherits AWWebSvrCtl.SysPageBase

    '整车排车对象
    Public oTrkCB As New Tatium.AWTruckMain.TrkCarBill
    ''' <summary>
    ''' Reused for every linked truck bill in DoSave, reloaded per row.
    ''' </summary>
    Public oTruckBill As New SvcTruckBill
    ''' <summary>
    ''' Set on every request from "MainKey"; a value above zero means edit, otherwise add.
    ''' </summary>
    Public lMainKey As Integer

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此调用是 Web 窗体设计器所必需的。
        InitializeComponent()

        '在此处放置任何初始化 Web 窗体的用户代码
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read before the postback check so DoSave sees the key on the Save postback.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        ' The service must be set before LoadFromDB or MakeTrkCode can use it.
        oTrkCB.SetService(G_objService)

        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oTrkCB.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                    ' A bill with CarBillStatus 1 opens read-only, with the form and tab control
                    ' both locked.
                    If oTrkCB.CarBillStatus = 1 Then

                        PageLockForm()
                        Me.CtlTabExt1.Locked = True
                    End If
                Else
                    ' The error is kept in m_strErrorMsg and also written straight to the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oTrkCB.ErrorMessage
                    Response.Write(oTrkCB.ErrorMessage)
                End If
            Else

                ' Add mode: operator defaults to the logged-in user and operation time to now.
                oTrkCB.OpNo = G_objService.LG_GetParaStr(101) '操作人为当前登录人
                oTrkCB.OPDate = Now()  '操作时间
                ShowFrObj()
                '在界面上显示排船单号
                Me.txtCarBillFlowNo.Value = oTrkCB.MakeTrkCode()
            End If
        Else
        End If
        ' Runs on postbacks too, when oTrkCB has not been loaded in this request.
        Me.CtlTabExt1.FormPageIndex = 70155
        Me.CtlTabExt1.TabPara(0) = CStr(oTrkCB.TrkCarBillID)

        PrvCheck()

        Dim strsql As String
        Dim recordset As ADODB.Recordset
        ' Single quotes are doubled so the employee number stays inside the SQL literal.
        strsql = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        recordset = G_objService.DB_ExecSelectSQL(strsql, False)
        If Not recordset.EOF Then

            ' Group 38 locks the form whatever the bill status, on postbacks as well.
            If G_objService.SB_MyVal(recordset.Fields("UserGroupNo").Value) = 38 Then

                PageLockForm()

            End If
        End If
        recordset.Close()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        '保存
        If DoSave() Then
            ' Only shown on success; otherwise the message stays in m_strErrorMsg.
            Response.Write("<script>alert('Save Successfully!');</script>")
        End If

    End Sub
    Private Function DoSave() As Boolean
        Dim sSql As String
        Dim mydt As DataTable
        ' The edit path reloads the stored bill first, so fields not on the form keep their saved
        ' values.
        If lMainKey > 0 Then
            oTrkCB.SetService(G_objService)
            oTruckBill.SetService(G_objService)
            If oTrkCB.LoadFromDB(lMainKey) Then
                SaveToObj()

                ' Leaving here returns the default False.
                If oTrkCB.SaveToDB = False Then
                    m_strErrorMsg = "Save Data Error!" & oTrkCB.ErrorMessage
                    Exit Function
                Else
                    '根据整车对象的ID查找车辆单
                    sSql = ""

                    ' Linked truck bills are found by CarBillID equal to this bill's key.
                    sSql = "Select TruckBillID From SvcTruckBill Where CarBillID= " & CStr(lMainKey)
                    mydt = G_objService.DB_ExecSelectSQLTable(sSql, False)

                    If Not mydt Is Nothing Then
                        If mydt.Rows.Count > 0 Then
                            For Each row As DataRow In mydt.Rows
                                Dim lTruckBillID As Integer = G_objService.SB_MyVal(row("TruckBillID"))
                                ' Rows that fail to load are skipped; a failed save stops the loop
                                ' with earlier rows already saved.
                                If oTruckBill.LoadFromDB(lTruckBillID) Then

                                    ' For example, a planned departure date on the bill becomes
                                    ' each truck bill's SendBegDate.
                                    oTruckBill.SendBegDate = oTrkCB.CarPreDepartDate
                                    If oTruckBill.SaveToDB() = False Then
                                        m_strErrorMsg = "Save Data Error!"
                                        Exit Function
                                    End If
                                End If

                            Next
                        End If
                    End If

                    ' Called with the saved ID after either path succeeds.
                    PageAfterSaveInit(CStr(oTrkCB.TrkCarBillID), "", 0)
                    DoSave = True
                End If

            Else
                m_strErrorMsg = "Load Data Error!" & oTrkCB.ErrorMessage
            End If
        Else  'add

            oTrkCB.SetService(G_objService)
            ' Cleared and marked as new before SaveToObj, so form values land on an empty object.
            oTrkCB.ClearData(False)
            oTrkCB.ObjStatus = SysObjStatusConstants.ObjAdd
            SaveToObj()
            '创建人
            oTrkCB.MakingDate = Now()
            oTrkCB.MakingPersonNo = G_objService.LG_GetParaStr(101) '操作人为当前登录人

            If oTrkCB.SaveToDB = False Then
                m_strErrorMsg = "Save Data Error!" & oTrkCB.ErrorMessage
                Exit Function
            Else
                PageAfterSaveInit(CStr(oTrkCB.TrkCarBillID), "", 0)
                DoSave = True
            End If

        End If

    End Function

    ''' <summary>
    ''' Field-for-field mirror of SaveToObj; changing one needs the matching change in the other.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtCarBillFlowNo.Value = oTrkCB.CarBillFlowNo
        Me.txtCarCode.Value = oTrkCB.CarCode
        Me.ctCarBillStatus.Value = oTrkCB.CarBillStatus
        Me.ctCarType.Value = oTrkCB.CarType
        Me.mtTruckCarrierNo.Value = oTrkCB.TruckCarrierNo
        Me.txtDriverName1.Value = oTrkCB.DriverName1
        Me.txtDriverName2.Value = oTrkCB.DriverName2
        Me.txtLoadAddress.Value = oTrkCB.LoadAddress
        Me.txtDestAddress.Value = oTrkCB.DestAddress
        Me.dtCarPreDepartDate.Value = oTrkCB.CarPreDepartDate
        Me.dtCarActDepartDate.Value = oTrkCB.CarActDepartDate
        Me.mtOpNo.Value = oTrkCB.OpNo
        Me.dtOPDate.Value = oTrkCB.OPDate
        Me.txtOPNote.Value = oTrkCB.OPNote
    End Sub

    Private Sub SaveToObj()
        ' In add mode this box holds the code from MakeTrkCode set at first load.
        oTrkCB.CarBillFlowNo = Me.txtCarBillFlowNo.Value
        oTrkCB.CarCode = Me.txtCarCode.Value
        oTrkCB.CarBillStatus = Me.ctCarBillStatus.Value
        oTrkCB.CarType = Me.ctCarType.Value
        oTrkCB.TruckCarrierNo = Me.mtTruckCarrierNo.Value
        oTrkCB.DriverName1 = Me.txtDriverName1.Value
        oTrkCB.DriverName2 = Me.txtDriverName2.Value
        oTrkCB.LoadAddress = Me.txtLoadAddress.Value
        oTrkCB.DestAddress = Me.txtDestAddress.Value
        oTrkCB.CarPreDepartDate = Me.dtCarPreDepartDate.Value
        oTrkCB.CarActDepartDate = Me.dtCarActDepartDate.Value
        oTrkCB.OpNo = Me.mtOpNo.Value
        oTrkCB.OPDate = Me.dtOPDate.Value
        oTrkCB.OPNote = Me.txtOPNote.Value
    End Sub


    Private Sub PrvCheck()

    End Sub

End Class

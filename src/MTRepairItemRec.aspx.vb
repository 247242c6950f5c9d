' Backs a form for one repair item record: on the first request it loads the record named by the
' MainKey query value, or fills a new one with defaults, and copies it into the form controls. On
' a save postback it copies the controls back onto the record and stores it. A fresh record object
' exists per request, so each save reloads or recreates it before applying the form values.
Imports AWSysBase.SysConst
Imports AWSvcMain

Partial Public Class MTRepairItemRec
    Inherits AWWebSvrCtl.SysPageBase

    Public oRepairItem As New MTRepairItem
    Public lMaintainType As MaintainTypeConstants
    Public lOPType As Integer

    Private Sub InitializeComponent()

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oRepairItem.SetService(G_objService)

        Dim strKey As String

        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        ' MTType is read as a number and cast to the enum; after a new record is saved, it is
        ' passed on again in the follow-up call.
        lMaintainType = CType(CInt(G_objService.SB_MyVal(Request("MTType"))), MaintainTypeConstants)
        lOPType = CInt(G_objService.SB_MyVal(Request("OPType")))

        ' On postback nothing is loaded or shown here; the controls keep their posted values and
        ' the save handler reads them.
        If Not IsPostBack Then

            If strKey.Length > 0 Then
                If oRepairItem.LoadFromDB(strKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oRepairItem.ErrorMessage

                    Response.Write(oRepairItem.ErrorMessage)
                End If
            Else
                oRepairItem.MakingDate = Now
                oRepairItem.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ' The next number comes from the service, using the names it reports for the
                ' repair-item maintenance type at indexes 0 and 1.
                oRepairItem.RepairItemNo = G_objService.SB_GetNextIndex(G_objService.MT_GetMaintainFieldName(MaintainTypeConstants.MT_REPAIRITEM, 0), G_objService.MT_GetMaintainFieldName(MaintainTypeConstants.MT_REPAIRITEM, 1), "", "0001")

                oRepairItem.DepartmentNo = G_objService.LG_GetParaStr(100)
                oRepairItem.ValidFlag = 1

                ShowFrObj()
            End If
        Else
        End If

        ' This runs on postbacks too, so an existing record's number stays locked whenever a key
        ' is present.
        If strKey.Length > 0 Then
            txtRepairItemNo.Locked = True
        End If

        PrvCheck()

        '初始化审单字段
        m_lInputChkIdx = 50068
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub

    ''' <summary>
    ''' With a key, the stored record is reloaded first and then overwritten by the form, and a
    ''' failed load skips the save. Without a key, a new record is built from the form. Any failure
    ''' is stored in the page error message.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strKey As String

        strKey = G_objService.SB_MyTrim(Request("MainKey"))

        '保存主对象
        If strKey.Length > 0 Then
            If oRepairItem.LoadFromDB(strKey) Then
                Call SaveToObj()

                If oRepairItem.SaveToDB Then
                Else
                    m_strErrorMsg = "Save Data Error!" + oRepairItem.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oRepairItem.ErrorMessage + "Key=" + CStr(strKey)
            End If
        Else
            Call SaveToObj()
            ' SaveToObj does not set the department, so on this fresh object it is set again from
            ' the same parameter used for new records on load.
            oRepairItem.DepartmentNo = G_objService.LG_GetParaStr(100)

            If oRepairItem.SaveToDB() Then
                Call PageAfterSaveInit(oRepairItem.RepairItemNo, "&MTType=" + CInt(lMaintainType).ToString(), 1)
            Else
                m_strErrorMsg = "Save Data Error!" + oRepairItem.ErrorMessage
            End If
        End If

    End Function

    Private Sub ShowFrObj()
        With oRepairItem
            txtRepairItemNo.Value = .RepairItemNo
            txtRemberCode.Value = .RemberCode
            txtStandarCode.Value = .StandarCode
            txtRepairItemNameC.Value = .RepairItemNameC
            txtRepairItemNameE.Value = .RepairItemNameE
            ctValidFlag.Value = .ValidFlag
            mtMakingPersonNo.Value = .MakingPersonNo
            dtMakingDate.Value = .MakingDate
            nmRepairHour.Value = .RepairHour
            txtNote.Value = .Note
            ctTruckType.Value = .TruckType
            nmUnitPrice.Value = .UnitPrice
        End With
    End Sub

    ''' <summary>
    ''' Must match ShowFrObj field for field, or edited values are lost or left unshown.
    ''' </summary>
    Private Sub SaveToObj()
        with oRepairItem
            .RepairItemNo = txtRepairItemNo.Value
            .RemberCode = txtRemberCode.Value
            .StandarCode = txtStandarCode.Value
            .RepairItemNameC = txtRepairItemNameC.Value
            .RepairItemNameE = txtRepairItemNameE.Value
            .ValidFlag = ctValidFlag.Value
            .MakingPersonNo = mtMakingPersonNo.Value
            .MakingDate = dtMakingDate.Value
            .RepairHour = nmRepairHour.Value
            .Note = txtNote.Value
            .TruckType = ctTruckType.Value
            .UnitPrice = nmUnitPrice.Value
        End with
    End Sub

    Private Sub PrvCheck()
        ' Runs on every request, after the record has been loaded or initialized.
        Call PageChkPrvObject(1419, oRepairItem)
        Call PageChkPrvForm(1419)
    End Sub
End Class

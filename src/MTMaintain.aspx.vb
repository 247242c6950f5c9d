''' <summary>
''' Edits a single maintenance record whose kind comes from the MTType query value, with the key
''' taken from the MainKey query value. On the first request Page_Load either loads the keyed record
''' into oMT and copies it to the form through ShowFrObj, or proposes a next number for a new
''' record; captions and permission checks then run on every request. Saving goes through DoSave,
''' which copies the form back into oMT with SaveToObj before writing it. The key and object status
''' travel between requests in ViewState, and failures are recorded in m_strErrorMsg.
''' </summary>
Public Class MTMaintain
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Shared by every method on the page; ShowFrObj and SaveToObj move its fields to and from the
    ''' form controls.
    ''' </summary>
    Public oMT As New AWSvcMain.MTMaintain
    ''' <summary>
    ''' Set from MTType on each load; it selects the caption base, the field names used for
    ''' numbering and the permission ids.
    ''' </summary>
    Public lMaintainType As AWSysBase.SysConst.MaintainTypeConstants '类别.
    Public lDing As Integer = 0

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strIDKey As String

        ' The service must be attached before any load, save or lookup on oMT.
        oMT.SetService(G_objService)
        strIDKey = (G_objService.SB_MyTrim(Request.Item("MainKey")))
        lMaintainType = G_objService.SB_MyVal(Request.Item("MTType"))
        ' The type is copied to oMT before any load, because ConvertCaption and PrvCheck read it
        ' from the object.
        oMT.MaintainType = lMaintainType
        '以上初始化(ASP不变的结构)

        '以下读入查询条件
        Me.ViewState.Item("VS_IDKey") = strIDKey
        Dim lObjStatus As AWSysBase.SysConst.SysObjStatusConstants
        Dim iLoadResult As Integer
        '如果是浏览器刷新，
        If Not Page.IsPostBack Then
            lObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysObjEmpty
            '如果指定则加载
            If strIDKey.Length > 0 Then
                '加载数据
                '加载主记录．
                Me.ViewState.Item("VS_IDKey") = strIDKey
                ' On success the status is stored in ViewState, where DoSave reads it back through
                ' G_GetFormObjStatus.
                If oMT.LoadFromDB(strIDKey) Then
                    lObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysObjAvail
                    Me.ViewState.Item("VS_ObjStatus") = lObjStatus
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                    ' Leaving here also skips captions and permission checks, so a failed load
                    ' shows only the error text.
                    Exit Sub
                End If
                ' An existing record's number cannot be edited.
                txtMainNo.Locked = True
            Else
                '设置新的编号，如果加载成功则设置状态为
                oMT.MaintainType = Me.lMaintainType

                ' The numbering lookup uses the two field names MT_GetMaintainFieldName returns
                ' for positions 0 and 1 of the current type. The proposed number is put into the
                ' form but no status is written to ViewState.
                oMT.MainNo = G_objService.SB_GetNextIndex(G_objService.MT_GetMaintainFieldName(Me.lMaintainType, 0), G_objService.MT_GetMaintainFieldName(Me.lMaintainType, 1), "", "0001")
                txtMainNo.Value = oMT.MainNo
                ShowFrObj()
            End If
        Else
            'Asp.net取消了这个项目.
        End If

        ' Runs on postbacks too, after the first-request branch has filled the controls.
        ConvertCaption()
        ' Repeats the lock outside the first-request branch, so the number stays read-only on
        ' postbacks as well.
        If strIDKey.Length > 0 Then
            txtMainNo.Locked = True
        End If

        ' Set on every request, just before the permission checks.
        m_lInputChkIdx = 45841
        PrvCheck()

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Function DoSave() As Boolean
        Dim strIDKey As String
        Dim lObjStatus As AWSysBase.SysConst.SysObjStatusConstants
        Dim iSaveResult As Integer

        lObjStatus = G_GetFormObjStatus(Me.ViewState.Item("VS_ObjStatus"))
        ' The key is read again from the query value rather than from ViewState, so an update
        ' depends on MainKey still being in the URL.
        strIDKey = (G_objService.SB_MyTrim(Request.Item("MainKey")))
        If strIDKey.Length > 0 Then
            '更新状态
            If oMT.LoadFromDB(strIDKey) Then
                SaveToObj()
                If oMT.SaveToDB() Then
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & Convert.ToString(strIDKey)
            End If
        Else
            SaveToObj()

            ' Set again after SaveToObj so a new record is written under the page's type.
            oMT.MaintainType = Me.lMaintainType
            G_objService.Sys_WriteDebug("lMaintainType", CStr(lMaintainType))

            If oMT.SaveToDB() Then
                '把新的票存起以后才新建这个界面.
                PageAfterSaveInit(oMT.MainNo, "&MTType=" & lMaintainType, 1)

            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If
    End Function
    ''' <summary>
    ''' Resets the page to an empty record by clearing the stored key, the status and MainNo before
    ''' refreshing the fields.
    ''' </summary>
    Private Function DoNew() As Boolean
        '初始状态为新的
        Me.ViewState.Item("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.sysObjEmpty
        Me.ViewState.Item("VS_IDKey") = ""

        oMT.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysObjEmpty
        oMT.MainNo = ""

        ShowFrObj()

        lDing = 1
        PageAfterSaveInit("", "", 0)
    End Function

    ''' <summary>
    ''' Mirrors SaveToObj field for field; a new field needs both methods changed.
    ''' </summary>
    Private Sub ShowFrObj()
        txtMainNo.Value = oMT.MainNo
        ctValidFlag.Value = oMT.ValidFlag
        txtStandarCode.Value = oMT.StandarCode
        txtSubNo.Value = oMT.SubNo
        txtMainName.Value = oMT.MainName
        txtSubName.Value = oMT.SubName
        txtNote.Value = oMT.Note

    End Sub
    Private Sub SaveToObj()
        oMT.MainNo = (txtMainNo.Value)
        oMT.ValidFlag = (ctValidFlag.Value)
        oMT.StandarCode = txtStandarCode.Value
        oMT.SubNo = (txtSubNo.Value)
        oMT.MainName = (txtMainName.Value)
        oMT.SubName = (txtSubName.Value)
        oMT.Note = (txtNote.Value)

    End Sub
    ''' <summary>
    ''' Picks a caption base for the number field by type, and the other fields use fixed offsets
    ''' from it. For sysSysGroup the base is 5100, so MainName gets 5101, SubName 5102, SubNo 5103,
    ''' ValidFlag 5104 and Note 5106. A type with no case keeps the number field's previous index,
    ''' and the offsets follow from that.
    ''' </summary>
    Private Sub ConvertCaption()
        '多语言
        Select Case oMT.MaintainType
            Case AWSysBase.SysConst.MaintainTypeConstants.sysSysUser
                txtMainNo.CaptionIndex = 5000
            Case AWSysBase.SysConst.MaintainTypeConstants.sysSysGroup
                txtMainNo.CaptionIndex = 5100
            Case AWSysBase.SysConst.MaintainTypeConstants.sysSysModule
                txtMainNo.CaptionIndex = 5200
            Case AWSysBase.SysConst.MaintainTypeConstants.sysSysDepart
                txtMainNo.CaptionIndex = 5300
            Case AWSysBase.SysConst.MaintainTypeConstants.sysCustGroup
                txtMainNo.CaptionIndex = 6200
            Case AWSysBase.SysConst.MaintainTypeConstants.sysService
                txtMainNo.CaptionIndex = 5400
            Case AWSysBase.SysConst.MaintainTypeConstants.sysCustSaler
                txtMainNo.CaptionIndex = 6300
            Case AWSysBase.SysConst.MaintainTypeConstants.sysIncome
                txtMainNo.CaptionIndex = 5500
            Case AWSysBase.SysConst.MaintainTypeConstants.sysReportItem
                txtMainNo.CaptionIndex = 5600
            Case AWSysBase.SysConst.MaintainTypeConstants.sysIncomeCount : txtMainNo.CaptionIndex = 5700
            Case AWSysBase.SysConst.MaintainTypeConstants.sysTranNature : txtMainNo.CaptionIndex = 5800
            Case AWSysBase.SysConst.MaintainTypeConstants.sysTaskType : txtMainNo.CaptionIndex = 5900
            Case AWSysBase.SysConst.MaintainTypeConstants.sysFeeCalc : txtMainNo.CaptionIndex = 6400
            Case AWSysBase.SysConst.MaintainTypeConstants.sysChargeItem : txtMainNo.CaptionIndex = 6000
            Case AWSysBase.SysConst.MaintainTypeConstants.sysFeeItem : txtMainNo.CaptionIndex = 6100
            Case AWSysBase.SysConst.MaintainTypeConstants.sysRptGrpFee : txtMainNo.CaptionIndex = 6500
            Case AWSysBase.SysConst.MaintainTypeConstants.sysImpVessel : txtMainNo.CaptionIndex = 6800
            Case AWSysBase.SysConst.MaintainTypeConstants.sysEdiCarrier : txtMainNo.CaptionIndex = 6900
            Case AWSysBase.SysConst.MaintainTypeConstants.sysEdiPort : txtMainNo.CaptionIndex = 7000
            Case AWSysBase.SysConst.MaintainTypeConstants.sysEdiMessage : txtMainNo.CaptionIndex = 7100
            Case AWSysBase.SysConst.MaintainTypeConstants.sysEdiAttchCode : txtMainNo.CaptionIndex = 7200
            Case AWSysBase.SysConst.MaintainTypeConstants.sysEdiTransMode : txtMainNo.CaptionIndex = 7300
            Case AWSysBase.SysConst.MaintainTypeConstants.sysEdiChgPayMode : txtMainNo.CaptionIndex = 7400
            Case AWSysBase.SysConst.MaintainTypeConstants.sysEdiGoodsType : txtMainNo.CaptionIndex = 7500
            Case AWSysBase.SysConst.MaintainTypeConstants.sysLicContainerType : txtMainNo.CaptionIndex = 7700
            Case AWSysBase.SysConst.MaintainTypeConstants.sysLicFeeType : txtMainNo.CaptionIndex = 7800
            Case AWSysBase.SysConst.MaintainTypeConstants.sysLicVehicleType : txtMainNo.CaptionIndex = 7900
            Case AWSysBase.SysConst.MaintainTypeConstants.sysLicOperateType : txtMainNo.CaptionIndex = 7600
            Case AWSysBase.SysConst.MaintainTypeConstants.sysNewWeb : txtMainNo.CaptionIndex = 6700
            Case AWSysBase.SysConst.MaintainTypeConstants.sysWeightUnit : txtMainNo.CaptionIndex = 17100
            Case AWSysBase.SysConst.MaintainTypeConstants.sysRoadVehicle : txtMainNo.CaptionIndex = 17200
            Case AWSysBase.SysConst.MaintainTypeConstants.sysAIYFlowType : txtMainNo.CaptionIndex = 100500
            Case AWSysBase.SysConst.MaintainTypeConstants.sysAIYAuditCompany : txtMainNo.CaptionIndex = 100600
            Case AWSysBase.SysConst.MaintainTypeConstants.sysAIYUserway : txtMainNo.CaptionIndex = 100700
            Case AWSysBase.SysConst.MaintainTypeConstants.sysCntrVolume : txtMainNo.CaptionIndex = 510511

        End Select

        txtMainName.CaptionIndex = txtMainNo.CaptionIndex + 1
        txtSubName.CaptionIndex = txtMainNo.CaptionIndex + 2
        txtSubNo.CaptionIndex = txtMainNo.CaptionIndex + 3

        ctValidFlag.CaptionIndex = txtMainNo.CaptionIndex + 4
        txtNote.CaptionIndex = txtMainNo.CaptionIndex + 6
        ' Fixed for every type, not offset from the base.
        txtStandarCode.CaptionIndex = 5010
    End Sub

    Private Sub PrvCheck()
        '权限检查
        PageChkPrvObject(1400 + lMaintainType, oMT)
        PageChkPrvForm(1400 + lMaintainType)

        ' When system value 251 is zero or less and the object status is 0, the number field is
        ' locked for every type except sysTranNature.
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(251)) <= 0 And oMT.ObjStatus = 0 Then
            If Not oMT.MaintainType = AWSysBase.SysConst.MaintainTypeConstants.sysTranNature Then
                PageLockCtrl(txtMainNo)
            End If
        End If
    End Sub
End Class

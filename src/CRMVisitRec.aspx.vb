' Edits one CRM visit record through the CRMVisit business object, which is created fresh on each
' request. On the first GET, m_lKeyID above zero loads that record; otherwise a new record is
' prepared with the making date and person. Either way, ShowFrObj then copies the object into the
' form controls. Each request, postbacks included, also sets up the attachment tab, the save
' button captions and the privilege check. On save, SaveToObj copies the controls back. An
' existing record is reloaded first, while a new one gets a generated visit code before SaveToDB.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWWebSvrCtl.CustomControls

Imports AWCRMBase
Imports AWSysBase.SysReg

Partial Class CRMVisitRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' The page instance, and so this object, is rebuilt on every request, which is why the save
    ''' handler reloads from the database instead of reusing the loaded state.
    ''' </summary>
    Dim oCRMVisit As New AWCRMBase.CRMVisit
    Dim strCRMBaseNo As String
    Dim strVisitID As String
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Put user code to initialize the page here 
        oCRMVisit.SetService(G_objService)

        '取GET参数
        strCRMBaseNo = G_objService.SB_MyTrim(Request("CRMBaseNo"))
        ' Only a non-empty CRMBaseNo query value is applied, so a missing parameter leaves the
        ' object's default in place.
        If strCRMBaseNo.Length > 0 Then
            oCRMVisit.CRMBaseNo = strCRMBaseNo
        End If

        If Not IsPostBack Then
            If m_lKeyID > 0 Then  '/   修改
                If oCRMVisit.LoadFromDB(m_lKeyID) Then
                    ' The modification stamp is set before ShowFrObj so the form shows the current
                    ' user and time; it reaches the database only when SaveToObj reads it back
                    ' from the controls.
                    oCRMVisit.LastDate = Now()
                    oCRMVisit.LastpersonNo = G_objService.LG_GetParaStr(SysParaConstants.RegPara.PERSON)

                    '内容控制
                    ShowFrObj()
                Else
                    ' The load error is both kept for the page and written straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oCRMVisit.ErrorMessage
                    Response.Write(oCRMVisit.ErrorMessage)
                End If
            Else  '新建
                oCRMVisit.LastDate = Now()
                oCRMVisit.LastpersonNo = G_objService.LG_GetParaStr(SysParaConstants.RegPara.PERSON)

                oCRMVisit.MakingDate = Now()

                oCRMVisit.MakingPersonNo = G_objService.LG_GetParaStr(SysParaConstants.RegPara.PERSON)

                '内容控制
                ShowFrObj()

            End If
        End If

        m_lInputChkIdx = 50008

        '附件
        CtlTabExt1.FormPageIndex = 4004
        ' Both tab parameters carry the record key, which stays 0 for an unsaved record.
        CtlTabExt1.TabPara(0) = m_lKeyID
        CtlTabExt1.TabPara(1) = m_lKeyID

        BtnSave.Value = G_objService.DB_GetFieldCaption(SysFieldConst.RegField.FIELD_REG_SAVE)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(SysFieldConst.RegField.FIELD_REG_SAVEREP)

        ' The privilege check runs on every request, after the object has been set up.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        '保存时直接刷新
        '取业务数据进行保存 

        If m_lKeyID > 0 Then
            '验证结果不为空
            If ctVisitStatus.Value = 3 Then
                ' A visit with status 3 must have a result; the check exits before any load or
                ' save, so nothing is written and only the message remains.
                If txtVisitResult.Value = "" Then
                    m_strErrorMsg = "拜访结果不可为空"
                    Exit Sub
                End If
            End If
            ' After the reload, SaveToObj overwrites the form-bound fields, and any property the
            ' form lacks keeps its stored value.
            If oCRMVisit.LoadFromDB(m_lKeyID) = True Then
                SaveToObj()
                If oCRMVisit.SaveToDB() = True Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatus_Norm
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oCRMVisit.ObjStatus) & "Save Data Error!" & oCRMVisit.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMVisit.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            '验证结果不为空
            If ctVisitStatus.Value = 3 Then

                If txtVisitResult.Value = "" Then
                    m_strErrorMsg = "拜访结果不可为空"
                    Exit Sub
                End If

            End If
            SaveToObj()
            ' The code is generated after SaveToObj, so it replaces whatever the visit code
            ' control held.
            oCRMVisit.VisitCode = oCRMVisit.makeVisitcode()

            If oCRMVisit.SaveToDB() = True Then

                ' The new VisitID is passed on so the page can continue as an edit of the saved
                ' record.
                PageAfterSaveInit(oCRMVisit.VisitID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMVisit.ErrorMessage
            End If
        End If

    End Sub
    ''' <summary>
    ''' Field-by-field mirror of SaveToObj; a field added to one must be added to the other, or it
    ''' will not round-trip through the form.
    ''' </summary>
    Private Sub ShowFrObj()
        txtVisitcode.Value = oCRMVisit.VisitCode
        dtVisitTime.Value = oCRMVisit.VisitTime
        mtCRMProObjectNo.Value = oCRMVisit.CRMProObjectNo
        mtCRMBaseNo.Value = oCRMVisit.CRMBaseNo
        mtCRMTaskNo.Value = oCRMVisit.CRMTaskNo
        ctContentWay.Value = oCRMVisit.ContentWay
        txtVisitPersonT.Value = oCRMVisit.VisitPersonT
        dtVisitStartDate.Value = oCRMVisit.VisitStartDate
        txtVisitContent.Value = oCRMVisit.VisitContent
        txtVisitResult.Value = oCRMVisit.VisitResult
        txtManagerDiscass.Value = oCRMVisit.ManagerDiscass
        mtLastpersonNo.Value = oCRMVisit.LastpersonNo
        dtLastDate.Value = oCRMVisit.LastDate
        dtVisitEndDate.Value = oCRMVisit.VisitEndDate
        ctVisitStatus.Value = oCRMVisit.VisitStatus
        txtVisitPlaces.Value = oCRMVisit.VisitPlaces
        txtEntourage.Value = oCRMVisit.Entourage
        ctVisitType.Value = oCRMVisit.VisitType
        txtPurposeReasonOfVisit.Value = oCRMVisit.PurposeReasonOfVisit
        mtMakingPersonNo.Value = oCRMVisit.MakingPersonNo
        dtMakingDate.Value = oCRMVisit.MakingDate
        txtCRMBaseNameC.Value = oCRMVisit.CRMBaseNameC
    End Sub

    Private Sub SaveToObj()
        oCRMVisit.VisitCode = txtVisitcode.Value
        oCRMVisit.VisitTime = dtVisitTime.Value
        oCRMVisit.CRMProObjectNo = mtCRMProObjectNo.Value
        oCRMVisit.CRMBaseNo = mtCRMBaseNo.Value
        oCRMVisit.CRMTaskNo = mtCRMTaskNo.Value
        oCRMVisit.ContentWay = ctContentWay.Value
        oCRMVisit.VisitPersonT = txtVisitPersonT.Value
        oCRMVisit.VisitStartDate = dtVisitStartDate.Value
        oCRMVisit.VisitContent = txtVisitContent.Value
        oCRMVisit.VisitResult = txtVisitResult.Value
        oCRMVisit.ManagerDiscass = txtManagerDiscass.Value
        oCRMVisit.LastpersonNo = mtLastpersonNo.Value
        oCRMVisit.LastDate = dtLastDate.Value
        oCRMVisit.VisitEndDate = dtVisitEndDate.Value
        oCRMVisit.VisitStatus = ctVisitStatus.Value
        oCRMVisit.VisitPlaces = txtVisitPlaces.Value
        oCRMVisit.Entourage = txtEntourage.Value
        oCRMVisit.VisitType = ctVisitType.Value
        oCRMVisit.PurposeReasonOfVisit = txtPurposeReasonOfVisit.Value
        oCRMVisit.MakingPersonNo = mtMakingPersonNo.Value
        oCRMVisit.MakingDate = dtMakingDate.Value
        oCRMVisit.CRMBaseNameC = txtCRMBaseNameC.Value

        '如果时间为空
        If dtVisitTime.Value = DateSerial(1900, 1, 1) Then
            oCRMVisit.VisitTime = oCRMVisit.MakingDate
        End If
    End Sub

    Private Sub PrvCheck()
        PageChkPrvObject(0, oCRMVisit)

    End Sub


End Class

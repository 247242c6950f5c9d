''' <summary>
''' Edits one visit record through an AWCRMBase.CRMVisit object bound to G_objService on each
''' request and passed to PageChkPrvObject at the end of Page_Load. On first display a positive
''' m_lKeyID loads the record and ShowFrObj copies nineteen fields into the controls; otherwise an
''' empty object is stamped with MakingDate and MakingPersonNo. Postbacks skip loading, so
''' BtnSave_ServerClick reloads the stored record before SaveToObj overwrites those fields, and it
''' stamps a new record again. ShowFrObj and SaveToObj must list the same fields. Success sets
''' ViewState VS_ObjStatus to view or passes the new VisitID to PageAfterSaveInit; failures only
''' fill m_strErrorMsg.
''' </summary>
Public Class DEMO
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtVisitcode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtVisitTime As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctVisitStatus As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtCRMBaseNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctContentWay As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtVisitPersonT As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtCRMProObjectNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtCRMTaskNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtVisitPlaces As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEntourage As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctVisitType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtVisitStartDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtVisitEndDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtLastpersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLastDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtVisitContent As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtVisitResult As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtManagerDiscass As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtPurposeReasonOfVisit As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    Dim oCRMVisit As New AWCRMBase.CRMVisit
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '在此处放置用户代码以初始化页面
        oCRMVisit.SetService(G_objService)

        If Me.IsPostBack = False Then

            If m_lKeyID > 0 Then

                If oCRMVisit.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oCRMVisit.ErrorMessage
                    Response.Write(oCRMVisit.ErrorMessage)
                End If

            Else
                oCRMVisit.MakingDate = Now
                oCRMVisit.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If

        Else

        End If
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then

            If oCRMVisit.LoadFromDB(m_lKeyID) = True Then
                SaveToObj()
                If oCRMVisit.SaveToDB = True Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.LB_STA_VIEW
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oCRMVisit.ObjStatus) & "Save Data Error!" & oCRMVisit.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMVisit.ErrorMessage & "Key=" & m_lKeyID

            End If
        Else
            oCRMVisit.MakingDate = Now
            oCRMVisit.MakingPersonNo = G_objService.LG_GetParaStr(101)
            SaveToObj()
            If oCRMVisit.SaveToDB = True Then
                MyBase.PageAfterSaveInit(oCRMVisit.VisitID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMVisit.ErrorMessage

            End If
        End If
    End Sub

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
    End Sub
    Private Sub PrvCheck()

        PageChkPrvObject(0, oCRMVisit)

    End Sub
End Class

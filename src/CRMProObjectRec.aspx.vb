' Edits a single CRM project record on a web page that is recreated on every request. Page_Load
' reads the record key and the client key from the request each time. On the first visit it either
' loads an existing record or starts a new one, then copies it onto the form through ShowFrObj. On
' a postback the button handlers run after Page_Load, so they rely on the key it has already set.
' They rebuild the object through LoadFromDB and SaveToObj before saving, or confirm the project
' and e-mail a notice.
Option Strict On
Option Explicit On

Imports AWSysBase.SysConst
Imports AWCRMBase
Imports System.Web.UI

Public Class CRMProObjectRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new object is created per request, so any state it needs on a postback must come from the
    ''' database or from the form controls.
    ''' </summary>
    Dim oCRMProObject As CRMProObject = New CRMProObject()

    Dim strCRMProObjectNo, strCRMBaseNo As String

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        oCRMProObject.SetService(G_objService)

        '取参数
        strCRMProObjectNo = G_objService.SB_MyTrim(Request("MainKey"))
        strCRMBaseNo = G_objService.SB_MyTrim(Request("CRMBaseNo"))

        ' A client key is applied only when one is passed. An empty value leaves the object's own
        ' CRMBaseNo untouched.
        If strCRMBaseNo.Length > 0 Then
            oCRMProObject.CRMBaseNo = strCRMBaseNo
        End If


        '第一次装入，初始化
        If IsPostBack = False Then
            If strCRMProObjectNo.Length > 0 Then
                ' When an existing record loads, the last-modified date and person are stamped
                ' before display. They reach the database only if the user later saves, because
                ' SaveToObj reads them back from the form.
                If oCRMProObject.LoadFromDB(strCRMProObjectNo) = True Then
                    oCRMProObject.LastDate = Now()
                    oCRMProObject.lastpersonNo = G_objService.LG_GetParaStr(101)
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oCRMProObject.ErrorMessage
                    Response.Write(oCRMProObject.ErrorMessage)
                End If
            Else
                ' A new record gets its creation stamp and ValidFlag 1. CRMProObjectNo stays empty
                ' until the first save assigns one.
                oCRMProObject.Makingdate = Now()
                oCRMProObject.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oCRMProObject.ValidFlag = 1
                ShowFrObj()
            End If

        Else
            '保存数据
        End If

        CtlTabExt1.FormPageIndex = 4001
        ' The tab control receives the same key, which is empty for a new record.
        CtlTabExt1.TabPara(0) = strCRMProObjectNo

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        m_lInputChkIdx = 7002

        PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' With a key, the stored record is reloaded first. SaveToObj then overwrites it with the
        ' form values, so SaveToDB writes onto the loaded record.
        If strCRMProObjectNo.Length > 0 Then
            If oCRMProObject.LoadFromDB(strCRMProObjectNo) = True Then
                Call SaveToObj()
                If oCRMProObject.SaveToDB = True Then
                    ' The saved status is kept in ViewState so it survives the next postback.
                    Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.OBJ_SAVED
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oCRMProObject.ObjStatus) & "Save Data Error!" & oCRMProObject.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMProObject.ErrorMessage & "Key=" & strCRMProObjectNo
            End If

        Else
            Call SaveToObj()
            ' SaveToObj has just copied the empty key from the form. This line replaces it with a
            ' generated flow number before the insert.
            oCRMProObject.CRMProObjectNo = G_objService.FL_GenerateFlowNo(1404, "")
            If oCRMProObject.SaveToDB = True Then
                ' After a successful insert, the base page is told the new key.
                Call MyBase.PageAfterSaveInit(oCRMProObject.CRMProObjectNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMProObject.ErrorMessage
            End If
        End If
    End Sub

    Private Sub BtnProCon_ServerClick(sender As Object, e As EventArgs) Handles BtnProCon.ServerClick
        oCRMProObject.LoadFromDB(strCRMProObjectNo)
        ' Confirmation is written directly to the table, with single quotes doubled in both
        ' values. The object in memory is not updated.
        G_objService.DB_ExecUpdateSQL("Update CRMProObject Set ConfirmFlag=1,ConfirmDate=GETDATE(),ConfirmPersonNo='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' where CRMProObject.CRMProObjectNo='" & Replace(oCRMProObject.CRMProObjectNo, "'", "''") & "'", False)

        Dim oCRMBaseBusiness As CRMBaseBusiness : oCRMBaseBusiness = New CRMBaseBusiness()
        oCRMBaseBusiness.SetService(G_objService)

        Dim strSqlStr As String = ""
        Dim dtTable As DataTable = Nothing
        strSqlStr = "Select EMail From MTEmployee where EmployeeNo='MARKETING'"
        dtTable = G_objService.DB_ExecSelectSQLTable(strSqlStr, False)
        If dtTable.Rows.Count > 0 Then


            Dim strSqlStr2 As String = ""
            Dim dtTable2 As DataTable = Nothing
            strSqlStr2 = "Select CRMBase.CRMBaseNameC from CRMBase where CRMBase.CRMBaseNo='" & Replace(oCRMProObject.CRMBaseNo, "'", "''") & "'"
            dtTable2 = G_objService.DB_ExecSelectSQLTable(strSqlStr2, False)
            ' The mail body needs the client's name. Without a matching CRMBase row, no mail is
            ' sent.
            If dtTable2.Rows.Count > 0 Then

                ' The SMTP password is read from the application settings. The body joins the
                ' client name, the project name and the name of the confirming user.
                oCRMBaseBusiness.sendMail("smtp.263.net", "service@mail.example", System.Configuration.ConfigurationManager.AppSettings("SmtpPassword"), "", "service@mail.example", G_objService.SB_MyTrim(dtTable.Rows(0).Item("EMail")), "【示例】客户项目确认事项", G_objService.SB_MyTrim(dtTable2.Rows(0).Item("CRMBaseNameC")) + "客户下，" + oCRMProObject.CRMProObjectName + "项目由 " + G_objService.MT_GetFieldContent(MaintainTypeConstants.MT_Person, G_objService.LG_GetParaStr(101)) + " 确认，请及时上系统查看", "", False)
                m_strErrorMsg = "推送邮件成功！！"
            Else
                m_strErrorMsg = "未查询到项目对应的客户信息！！"
            End If
        Else
            m_strErrorMsg = "未查询到制单人信息！！"
        End If
    End Sub

    ''' <summary>
    ''' ShowFrObj and SaveToObj map the same sixteen fields in opposite directions. A field added to
    ''' one must also be added to the other, or it will not round-trip.
    ''' </summary>
    Private Sub ShowFrObj()
        '将对象信息填写到表单上
        txtCRMProObjectNo.Value = oCRMProObject.CRMProObjectNo
        txtCRMProObjectName.Value = oCRMProObject.CRMProObjectName
        ctDiscussStagFlag.Value = oCRMProObject.DiscussStagFlag
        mtCRMBaseNo.Value = oCRMProObject.CRMBaseNo
        chkCRMProObjectType.Value = oCRMProObject.CRMProObjectType
        mtResponsiblePerNo.Value = oCRMProObject.ResponsiblePerNo
        txtBillingInformation.Value = oCRMProObject.BillingInformation
        txtCRMProObjectNote.Value = oCRMProObject.CRMProObjectNote
        mtMakingPersonNo.Value = oCRMProObject.MakingPersonNo
        dtMakingdate.Value = oCRMProObject.Makingdate
        mtlastpersonNo.Value = oCRMProObject.lastpersonNo
        dtLastDate.Value = oCRMProObject.LastDate
        txtRemberCode.Value = oCRMProObject.RemberCode
        txtProtocolNote.Value = oCRMProObject.ProtocolNote
        mtProfitPersonNo.Value = oCRMProObject.ProfitPersonNo
        ctValidFlag.Value = oCRMProObject.ValidFlag

    End Sub

    Private Sub SaveToObj()
        '将表单上的值存入对象
        oCRMProObject.CRMProObjectNo = txtCRMProObjectNo.Value
        oCRMProObject.CRMProObjectName = txtCRMProObjectName.Value
        oCRMProObject.DiscussStagFlag = ctDiscussStagFlag.Value
        oCRMProObject.CRMBaseNo = mtCRMBaseNo.Value
        oCRMProObject.CRMProObjectType = chkCRMProObjectType.Value
        oCRMProObject.ResponsiblePerNo = mtResponsiblePerNo.Value
        oCRMProObject.BillingInformation = txtBillingInformation.Value
        oCRMProObject.CRMProObjectNote = txtCRMProObjectNote.Value
        oCRMProObject.MakingPersonNo = mtMakingPersonNo.Value
        oCRMProObject.Makingdate = dtMakingdate.Value
        oCRMProObject.lastpersonNo = mtlastpersonNo.Value
        oCRMProObject.LastDate = dtLastDate.Value
        oCRMProObject.RemberCode = txtRemberCode.Value
        oCRMProObject.ProtocolNote = txtProtocolNote.Value
        oCRMProObject.ProfitPersonNo = mtProfitPersonNo.Value
        oCRMProObject.ValidFlag = ctValidFlag.Value

    End Sub

    Private Sub PrvCheck()
        ' Page permissions are checked against the current object, whether it was loaded or newly
        ' initialised.
        Call PageChkPrvObject(0, oCRMProObject)

    End Sub

End Class

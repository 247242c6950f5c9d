' Edits the start and end deadline dates of a CRM agreement for renewal, validates them, saves
' them, and writes an access-log row for each date that changed. On the first request, Page_Load
' loads the agreement named by MainKey and GetView stores its original dates in ViewState. On
' save, the handler reloads or stamps the agreement and checks the date order. Only then does
' SaveToData apply the form dates. After a successful save, MKAccLog compares the saved dates with
' the ViewState originals and calls the shared CRMAgreement helper for each difference.
Imports AWFinancePub.Finance

Public Class CRMToRenewRec
    Inherits AWWebSvrCtl.SysPageBase



    ''' <summary>
    ''' This is set on every Page_Load, and the save handler relies on it to tell a new agreement
    ''' from an existing one.
    ''' </summary>
    Public strPrimaryKey As String
    Public oCRMAgreement As New AWCRMBase.CRMAgreement

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        oCRMAgreement.SetService(G_objService)


        strPrimaryKey = G_objService.SB_MyTrim(Request("MainKey"))


        If Not IsPostBack Then
            If Not String.IsNullOrEmpty(strPrimaryKey) Then
                ' On a load failure the method exits before ShowFromData, so the date controls are
                ' never filled.
                If Not oCRMAgreement.LoadFromDB(strPrimaryKey) Then
                    m_strErrorMsg = "加载科目维护时发生意外"
                    Exit Sub
                End If
                GetView()
            Else
                oCRMAgreement.ValidFlag = 1
            End If
            ShowFromData()
        Else

        End If

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        ' A new agreement gets making stamps. An existing one is reloaded so its other fields
        ' survive, because only the two dates are copied from the form.
        If String.IsNullOrEmpty(strPrimaryKey) Then
            oCRMAgreement.MakingDate = Date.Now()
            oCRMAgreement.MakingPersonNo = G_objService.LG_GetParaStr(101)
        Else
            If Not oCRMAgreement.LoadFromDB(strPrimaryKey) Then
                m_strErrorMsg = "加载科目维护时发生意外，保存失败"
                Exit Sub
            End If
        End If

        ' Dates not later than 1900-01-01 count as unset, so the order check runs only when both
        ' dates are set. An end date one day before the start gives a negative FILETIME
        ' difference, which is rejected.
        If Me.dtDeadlineEndDate.Value > #1900-01-01# And Me.dtDeadlineDate.Value > #1900-01-01# Then
            If Me.dtDeadlineEndDate.Value.ToFileTime - Me.dtDeadlineDate.Value.ToFileTime < 0 Then
                m_strErrorMsg = "协议截至日期不能小于协议开始日期"
                Exit Sub
            End If
        End If

        ' This must run before SaveToData, because oCRMAgreement.DeadlineEndDate still holds the
        ' loaded end date. The new start date is therefore compared with the previous agreement's
        ' end date.
        If Me.dtDeadlineDate.Value > #1900-01-01# Then
            If Me.dtDeadlineDate.Value.ToFileTime - oCRMAgreement.DeadlineEndDate.ToFileTime < 0 Then
                m_strErrorMsg = "续签合同的开始日期不得早于原合同的截止日期"
                Exit Sub
            End If
        End If

        SaveToData()


        If Not oCRMAgreement.SaveToDB Then
            ' When the object reports no message, a generic failure text is shown instead.
            m_strErrorMsg = If(String.IsNullOrEmpty(oCRMAgreement.ErrorMessage), "保存失败", oCRMAgreement.ErrorMessage)
        Else
            MKAccLog()
            ' The key is URL-encoded for the query string, then the whole URL is escaped for the
            ' JavaScript string literal before the redirect runs in the browser.
            Response.Write("<script>alert('Save Successfully!');window.location.href='" & System.Web.HttpUtility.JavaScriptStringEncode(Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & System.Web.HttpUtility.UrlEncode(oCRMAgreement.CRMAgreementNo)) & "';</script>")
        End If

    End Sub

    Private Sub ShowFromData()
        Me.dtDeadlineDate.Value = oCRMAgreement.DeadlineDate
        Me.dtDeadlineEndDate.Value = oCRMAgreement.DeadlineEndDate
    End Sub

    Private Sub SaveToData()
        oCRMAgreement.DeadlineDate = Me.dtDeadlineDate.Value
        oCRMAgreement.DeadlineEndDate = Me.dtDeadlineEndDate.Value
    End Sub

    ''' <summary>
    ''' This runs only on the first load of an existing agreement, and ViewState carries the
    ''' original dates to the postback where MKAccLog reads them.
    ''' </summary>
    Private Sub GetView()
        ViewState("DeadlineDate") = oCRMAgreement.DeadlineDate
        ViewState("DeadlineEndDate") = oCRMAgreement.DeadlineEndDate
    End Sub

    Private Sub MKAccLog()
        ' The stored original is converted with DB_MyDate for comparison. The log text joins the
        ' original as trimmed text with the new value as CStr.
        If oCRMAgreement.DeadlineDate <> G_objService.DB_MyDate(ViewState("DeadlineDate")) Then
            CRMAgreement(G_objService, oCRMAgreement.CRMAgreementNo, "协议期限起从：" & G_objService.SB_MyTrim(ViewState("DeadlineDate")) & "修改为：" & CStr(oCRMAgreement.DeadlineDate))
        End If
        If oCRMAgreement.DeadlineEndDate <> G_objService.DB_MyDate(ViewState("DeadlineEndDate")) Then
            CRMAgreement(G_objService, oCRMAgreement.CRMAgreementNo, "协议期限终从：" & G_objService.SB_MyTrim(ViewState("DeadlineEndDate")) & "修改为：" & CStr(oCRMAgreement.DeadlineEndDate))
        End If
    End Sub

    ''' <summary>
    ''' Because the method is Shared, it takes the service explicitly and can log without a page
    ''' instance. Each call marks one new SysAccLog row as New before saving it.
    ''' </summary>
    Public Shared Sub CRMAgreement(ByVal G_objService As AWSysBase.SysServer, ByVal strCRMAgreementNo As String, ByVal strMyLogMsg As String)
        Dim oSysAccLog As New Tatium.AWSysPrevlige.SysAccLog

        oSysAccLog.SetService(G_objService)
        oSysAccLog.ClearData(False)

        oSysAccLog.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.CST_Sys_ObjStatus_New
        oSysAccLog.CRMAGREEMENTNO = strCRMAgreementNo
        oSysAccLog.OperateDate = Now
        oSysAccLog.OperatePersonNo = G_objService.LG_GetParaStr(101)
        oSysAccLog.OperateNote = strMyLogMsg

        oSysAccLog.SaveToDB()
    End Sub

End Class

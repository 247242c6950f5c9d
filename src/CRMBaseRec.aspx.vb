Imports ADODB

''' <summary>
''' Code-behind for the page that shows, creates and edits one CRMBase customer record. Page_Load
''' fills the form from oCRMBase, BtnSave_ServerClick writes the form back, and Btncheck_ServerClick
''' jumps to an existing record that has the same Chinese name.
''' </summary>
Public Class CRMBaseRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Business object for the record. A new instance is built on every request, so each handler
    ''' calls SetService and LoadFromDB before it relies on stored values.
    ''' </summary>
    Private oCRMBase As New AWCRMBase.CRMBaseBusiness
    ''' <summary>
    ''' Record key read from the "MainKey" request value. An empty key means the page is creating a
    ''' new record, and both Page_Load and the save handler branch on its length.
    ''' </summary>
    Public strCRMBaseNo As String
    ''' <summary>
    ''' Object type passed in the "ObjectType" request value. A value of 2 locks the type selector
    ''' on a new record and is the only case where type 2 may be saved.
    ''' </summary>
    Private lObjectType As Integer
    Public ltype As Integer = 0

    ''' <summary>
    ''' ASP.NET runs this before any button handler, so oCRMBase is already loaded when
    ''' BtnSave_ServerClick or Btncheck_ServerClick starts. The later tab, caption and permission
    ''' steps run on every request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oCRMBase.SetService(G_objService)

        strCRMBaseNo = G_objService.SB_MyTrim(Request("MainKey"))
        lObjectType = G_objService.SB_MyVal(Request("ObjectType"))

        '客户经理
        Dim strsaleSql As String = " select UserGroupNo,MTEmployee.SectionNo from SysSetUserGroup,MTEmployee where SysSetUserGroup.EmployeeNo=MTEmployee.EmployeeNo" &
                                   " and  MTEmployee.EmployeeNo ='" & G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaVC.LoginInPersonNo) & "' "
        Dim rsSale As ADODB.Recordset
        rsSale = G_objService.DB_ExecSelectSQL(strsaleSql, False)

        '第一次进入本页面时
        If Page.IsPostBack = False Then
            ' A key on the first request means an existing record is opened: it is loaded and
            ' copied into the controls.
            If strCRMBaseNo.Length > 0 Then
                If oCRMBase.LoadFromDB(strCRMBaseNo) Then
                    ShowFrObj()
                Else
                    ' On a failed load, the error goes both into m_strErrorMsg and straight into
                    ' the response, and the controls are left unfilled.
                    m_strErrorMsg = "Load Data Error!" & oCRMBase.ErrorMessage
                    Page.Response.Write(oCRMBase.ErrorMessage)
                End If
            Else
                ' New record defaults: the login person is the maker, the last editor and the
                ' salesperson, ValidFlag is 1 and DiscussStagFlag is 3. The chkCRMBaseModule box
                ' is made visible only on this path.
                oCRMBase.MakingPersonDate = Now
                oCRMBase.MakingPersonNo = G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaVC.LoginInPersonNo)
                oCRMBase.LastDate = Now
                oCRMBase.LastPersonNo = G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaVC.LoginInPersonNo)
                oCRMBase.SalesNo = G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaVC.LoginInPersonNo)
                oCRMBase.ValidFlag = 1
                oCRMBase.DiscussStagFlag = 3
                chkCRMBaseModule.Visible = True
                ' ObjectType becomes 2 in both branches. The request value only decides whether
                ' ctObjectType is locked against change.
                If lObjectType = 2 Then
                    oCRMBase.ObjectType = 2
                    ctObjectType.Locked = True
                Else
                    oCRMBase.ObjectType = 2
                End If
                ShowFrObj()
            End If
        ElseIf strCRMBaseNo.Length > 0 Then
            oCRMBase.LoadFromDB(strCRMBaseNo)
        End If

        ' Builds a comma-separated list of tab codes to hide. For example, ObjectType 2 with no
        ' ObjectNo gives "205,101", while another type with ObjectNo set gives "". The IIf adds a
        ' leading comma only once the list is non-empty.
        Dim strObjectType As String = ""
        If oCRMBase.ObjectType = 2 Then
            strObjectType += IIf(strObjectType = "", "205", ",205")
        End If
        If mtObjectNo.Value = "" Then
            strObjectType += IIf(strObjectType = "", "101", ",101")
        End If
        '查询销售所属分支机构
        Dim oMTSection As New AWSvcMain.MTSection
        ' The sales branch is looked up from the record's SalesSessionNo (its ClassNo). It is set
        ' on the object only, after ShowFrObj has run, so the mtSalesAffiliatedNo control still
        ' shows the stored value.
        oMTSection.SetService(G_objService)
        If oMTSection.LoadFromDB(oCRMBase.SalesSessionNo) Then
            oCRMBase.SalesAffiliatedNo = oMTSection.ClassNo
        End If

        '上下切页
        CtlTabExt1.FormPageIndex = 4000
        ' Tab parameters carry the record key and its linked ObjectNo to the other tab pages.
        CtlTabExt1.TabPara(0) = strCRMBaseNo
        CtlTabExt1.TabPara(1) = oCRMBase.ObjectNo
        CtlTabExt1.TabInvisible = strObjectType

        mtSalesSessionNo.SelPara = "SectionNo"
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        '设置首先处理的控件
        m_lInputChkIdx = 7000

        ' Runs last, so the base-page permission check sees the loaded or defaulted object.
        PrvCheck()
    End Sub

    ''' <summary>
    ''' Saves the form. If the page was not opened with ObjectType 2, choosing type 2 in the
    ''' selector is rejected before anything is read or written.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim oMTObject As New AWSvcMain.MTObject
        oMTObject.SetService(G_objService)

        oCRMBase.SetService(G_objService)

        If lObjectType <> 2 Then
            If ctObjectType.Value = 2 Then
                m_strErrorMsg = "正式客户单对象类型不可选择临时！"
                Exit Sub
            End If
        End If


        ' Edit path: the record is reloaded so the name comparison uses the stored Chinese name.
        ' Only a changed name is checked against other valid records, and any match shows an alert
        ' and stops the save.
        If strCRMBaseNo.Length > 0 Then
            If oCRMBase.LoadFromDB(strCRMBaseNo) Then
                '检查客户名称是否混淆
                If oCRMBase.CRMBaseNameC <> txtCRMBaseNameC.Value Then
                    Dim sql As String = "select * from CRMBase where  ValidFlag=1  and CRMBaseNo <>'" & G_objService.SB_FormatSQLString(Trim(strCRMBaseNo)) & "' and  CRMBaseNameC='" & G_objService.SB_FormatSQLString(txtCRMBaseNameC.Value) & "'"
                    Dim rs As DataTable
                    rs = G_objService.DB_ExecSelectSQLTable(sql, False)
                    If rs IsNot Nothing Then
                        If rs.Rows.Count > 0 Then
                            Page.Response.Write("<script >alert('该客户已存在,不可重复保存，请点击系统校验按钮');</script>")
                            Exit Sub
                        End If
                    End If
                End If
                ' SaveToObj copies every control into the object. The audit fields set next then
                ' replace whatever LastDate and LastPersonNo the form held.
                SaveToObj()
                oCRMBase.LastDate = Now
                oCRMBase.LastPersonNo = G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaVC.LoginInPersonNo)
                ' A review flag of 2 on the form is stored as 0.
                If ctReviewFlag.Value = 2 Then oCRMBase.ReviewFlag = 0
                If oCRMBase.SaveToDB() Then
                    '临时对接客户单客户生成后可修改航空、公共开票3信息
                    If oCRMBase.ObjectType <> 2 And oCRMBase.ReviewFlag = 1 Then
                        If oCRMBase.ObjectNo <> "" Then
                            G_objService.DB_ExecUpdateSQL("update MTObject set TaxCode='" & G_objService.SB_FormatSQLString(txtTaxCode.Value) & "',EMail3='" & G_objService.SB_FormatSQLString(txtEMail3.Value) & "',RMBBankCode='" & G_objService.SB_FormatSQLString(txtRMBBankCode.Value) & "',RMBBankName='" & G_objService.SB_FormatSQLString(txtRMBBankName.Value) & "'where ObjectNo='" & G_objService.SB_FormatSQLString(oCRMBase.ObjectNo) & "'", False)
                        End If

                    End If
                    ' Marks the page object as being in update status for later requests.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SysObj_StatusUpdate

                    '检查授信额度变更写日志

                    If oCRMBase.CreditLimit <> G_objService.SB_MyVal(ViewState("CreditLimit")) Then
                        Dim strNote As String = "授信额度修改记录! 授信额度从：" & G_objService.SB_MyVal(ViewState("CreditLimit")) & "修改为：" & oCRMBase.CreditLimit & "；"
                        strNote = strNote & "授信截止日期从：" & G_objService.SB_MyTrim(ViewState("CreditDeadline")) & "修改为：" & oCRMBase.CreditDeadline & "。"
                        Dim strSql As String = GetAccLogSQL(0, -1, strNote, oCRMBase.CreditLimit, strCRMBaseNo, 3)
                        G_objService.DB_ExecUpdateSQL(strSql, False)
                    End If
                    ' Refreshes the baseline so a second save on the same page compares against
                    ' the value just saved.
                    ViewState("CreditLimit") = oCRMBase.CreditLimit
                    ViewState("CreditDeadline") = oCRMBase.CreditDeadline

                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oCRMBase.ObjStatus) & "Save Data Error!" & oCRMBase.ErrorMessage
                End If
            Else
                ' Edit path where the record could not be reloaded: nothing is saved.
                m_strErrorMsg = "Save Data But Load Error!" & oCRMBase.ErrorMessage & "Key=" & strCRMBaseNo
            End If
        Else
            '检查客户名称是否混淆
            Dim sql As String = "select * from CRMBase where  ValidFlag=1 and   CRMBaseNameC='" & G_objService.SB_FormatSQLString(Trim(txtCRMBaseNameC.Value)) & "'"
            Dim rs As DataTable
            rs = G_objService.DB_ExecSelectSQLTable(sql, False)
            If rs IsNot Nothing Then
                If rs.Rows.Count > 0 Then
                    Page.Response.Write("<script >alert('该客户已存在，不可以重复保存，请点击系统校验按钮');</script>")
                    Exit Sub
                End If
            End If
            SaveToObj()
            oCRMBase.CRMBaseNo = oCRMBase.makeCRMBaseNo(ctObjectType.Value)
            oCRMBase.MakingPersonDate = Now
            oCRMBase.MakingPersonNo = G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaVC.LoginInPersonNo)

            '新增客户标准码为空时自动生成
            If ctObjectType.Value = 2 And txtStandarCode.Value = "" Then
                oCRMBase.StandarCode = oCRMBase.CRMBaseNo
            End If


            ' A second name check, this time untrimmed, that reports through m_strErrorMsg instead
            ' of an alert.
            If CheckCRMBaseNameC() = False Then
                Exit Sub
            End If
            If oCRMBase.SaveToDB() Then
                ' Passes the new key to the base page's post-save setup.
                PageAfterSaveInit(oCRMBase.CRMBaseNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMBase.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the object into the controls and stores the credit limit and deadline in ViewState as
    ''' the baseline for the save handler's change log. Any field added here needs a matching line
    ''' in SaveToObj.
    ''' </summary>
    Private Sub ShowFrObj()
        ViewState("CreditLimit") = oCRMBase.CreditLimit
        ViewState("CreditDeadline") = oCRMBase.CreditDeadline
        txtCRMBaseNo.Value = oCRMBase.CRMBaseNo
        txtRemberCode.Value = oCRMBase.RemberCode
        ctValidFlag.Value = oCRMBase.ValidFlag
        txtCRMBaseAltek.Value = oCRMBase.CRMBaseAltek
        ctDiscussStagFlag.Value = oCRMBase.DiscussStagFlag
        txtCRMBaseNameC.Value = oCRMBase.CRMBaseNameC
        ctCRMBaseBelongFlag.Value = oCRMBase.CRMBaseBelongFlag
        ctCRMBaseSourceFlag.Value = oCRMBase.CRMBaseSourceFlag
        ctCRMBaseLevelFlag.Value = oCRMBase.CRMBaseLevelFlag
        chkCRMBaseClassFlag.Value = oCRMBase.CRMBaseClassFlag
        txtCRMBaseNameE.Value = oCRMBase.CRMBaseNameE
        mtMakingPersonNo.Value = oCRMBase.MakingPersonNo
        dtMakingPersonDate.Value = oCRMBase.MakingPersonDate
        mtLastPersonNo.Value = oCRMBase.LastPersonNo
        dtLastDate.Value = oCRMBase.LastDate
        txtCRMBaseWebURL.Value = oCRMBase.CRMBaseWebURL
        mtSalesAffiliatedNo.Value = oCRMBase.SalesAffiliatedNo
        mtSalesSessionNo.Value = oCRMBase.SalesSessionNo
        mtSalesNo.Value = oCRMBase.SalesNo
        ctApprovalFlag.Value = oCRMBase.ApprovalFlag
        dtApprovalDate.Value = oCRMBase.ApprovalDate
        mtApprovalPersonNo.Value = oCRMBase.ApprovalPersonNo
        mtObjectNo.Value = oCRMBase.ObjectNo
        ctCRMBaseType.Value = oCRMBase.CRMBaseType
        txtCRMBaseNote.Value = oCRMBase.CRMBaseNote
        txtEnterpriseScale.Value = oCRMBase.EnterpriseScale
        chkCustomerFocus.Value = oCRMBase.CustomerFocus
        chkObjectVariable.Value = oCRMBase.ObjectVariable
        txtUnifiedsocialCode.Value = oCRMBase.UnifiedsocialCode
        txtRegisteredCapital.Value = oCRMBase.RegisteredCapital
        ctObjectType.Value = oCRMBase.ObjectType
        txtStandarCode.Value = oCRMBase.StandarCode
        chkCRMBaseModule.Value = oCRMBase.CRMBaseModule
        ctReviewFlag.Value = oCRMBase.ReviewFlag
        dtReviewDate.Value = oCRMBase.ReviewDate
        mtReviewPersonNo.Value = oCRMBase.ReviewPersonNo
        txtReviewnote.Value = oCRMBase.Reviewnote
        txtTaxCode.Value = oCRMBase.TaxCode
        txtEMail3.Value = oCRMBase.EMail3
        txtRMBBankCode.Value = oCRMBase.RMBBankCode
        txtRMBBankName.Value = oCRMBase.RMBBankName
        ctPaymentType.Value = oCRMBase.PaymentType
        txtCreditPeriod.Value = oCRMBase.CreditPeriod
        ctCRMBaseCSFlag.Value = oCRMBase.CRMBaseCSFlag
        nmCreditLimit.Value = oCRMBase.CreditLimit
        dtCreditDeadline.Value = oCRMBase.CreditDeadline
    End Sub

    ''' <summary>
    ''' Reverse of ShowFrObj: every control value goes back into the object. The save handler then
    ''' overrides the key, audit and review fields as needed.
    ''' </summary>
    Private Sub SaveToObj()
        oCRMBase.CRMBaseNo = txtCRMBaseNo.Value
        oCRMBase.RemberCode = txtRemberCode.Value
        oCRMBase.ValidFlag = ctValidFlag.Value
        oCRMBase.CRMBaseAltek = txtCRMBaseAltek.Value
        oCRMBase.DiscussStagFlag = ctDiscussStagFlag.Value
        oCRMBase.CRMBaseNameC = txtCRMBaseNameC.Value
        oCRMBase.CRMBaseBelongFlag = ctCRMBaseBelongFlag.Value
        oCRMBase.CRMBaseSourceFlag = ctCRMBaseSourceFlag.Value
        oCRMBase.CRMBaseLevelFlag = ctCRMBaseLevelFlag.Value
        oCRMBase.CRMBaseClassFlag = chkCRMBaseClassFlag.Value
        oCRMBase.CRMBaseNameE = txtCRMBaseNameE.Value
        oCRMBase.MakingPersonNo = mtMakingPersonNo.Value
        oCRMBase.MakingPersonDate = dtMakingPersonDate.Value
        oCRMBase.LastPersonNo = mtLastPersonNo.Value
        oCRMBase.LastDate = dtLastDate.Value
        oCRMBase.CRMBaseWebURL = txtCRMBaseWebURL.Value
        oCRMBase.SalesAffiliatedNo = mtSalesAffiliatedNo.Value
        oCRMBase.SalesSessionNo = mtSalesSessionNo.Value
        oCRMBase.SalesNo = mtSalesNo.Value
        oCRMBase.ApprovalFlag = ctApprovalFlag.Value
        oCRMBase.ApprovalDate = dtApprovalDate.Value
        oCRMBase.ApprovalPersonNo = mtApprovalPersonNo.Value
        oCRMBase.ObjectNo = mtObjectNo.Value
        oCRMBase.CRMBaseType = ctCRMBaseType.Value
        oCRMBase.CRMBaseNote = txtCRMBaseNote.Value
        oCRMBase.EnterpriseScale = txtEnterpriseScale.Value
        oCRMBase.CustomerFocus = chkCustomerFocus.Value
        oCRMBase.UnifiedsocialCode = txtUnifiedsocialCode.Value
        oCRMBase.RegisteredCapital = txtRegisteredCapital.Value
        oCRMBase.ObjectType = ctObjectType.Value
        oCRMBase.StandarCode = txtStandarCode.Value
        oCRMBase.CRMBaseModule = chkCRMBaseModule.Value
        oCRMBase.ObjectVariable = chkObjectVariable.Value
        oCRMBase.ReviewFlag = ctReviewFlag.Value
        oCRMBase.ReviewDate = dtReviewDate.Value
        oCRMBase.ReviewPersonNo = mtReviewPersonNo.Value
        oCRMBase.Reviewnote = txtReviewnote.Value
        oCRMBase.TaxCode = txtTaxCode.Value
        oCRMBase.EMail3 = txtEMail3.Value
        oCRMBase.RMBBankCode = txtRMBBankCode.Value
        oCRMBase.RMBBankName = txtRMBBankName.Value
        oCRMBase.PaymentType = ctPaymentType.Value
        oCRMBase.CreditPeriod = txtCreditPeriod.Value
        oCRMBase.CRMBaseCSFlag = ctCRMBaseCSFlag.Value
        oCRMBase.CreditLimit = nmCreditLimit.Value
        oCRMBase.CreditDeadline = dtCreditDeadline.Value
    End Sub
    '权限控制
    Private Sub PrvCheck()
        ' Hands the loaded object to the base page's permission check.
        PageChkPrvObject(0, oCRMBase)
    End Sub

    ''' <summary>
    ''' Returns True only when no valid CRMBase row has exactly this Chinese name. Otherwise it sets
    ''' the error message and returns False.
    ''' </summary>
    Private Function CheckCRMBaseNameC() As Boolean
        Dim s As String = ""
        Dim rs As DataTable = Nothing
        s = "Select CRMBaseNo From CRMBase Where ValidFlag=1 And CRMBaseNameC='" + G_objService.SB_FormatSQLString(txtCRMBaseNameC.Value) + "'"
        rs = G_objService.DB_ExecSelectSQLTable(s, False)
        If rs.Rows.Count > 0 Then
            m_strErrorMsg = "已存在该客户信息，请核实数据在添加！"
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Looks for a valid record with the entered Chinese name. On a match, it writes a script that
    ''' reloads this page's path (query string dropped) with MainKey set to the first match and
    ''' MatchIndex=-1. With no match, nothing is written.
    ''' </summary>
    Private Sub Btncheck_ServerClick(sender As Object, e As EventArgs) Handles Btncheck.ServerClick
        Dim s As String = ""
        Dim rs As DataTable = Nothing
        s = "Select CRMBaseNo From CRMBase Where ValidFlag=1 And CRMBaseNameC='" + G_objService.SB_FormatSQLString(txtCRMBaseNameC.Value) + "'"
        rs = G_objService.DB_ExecSelectSQLTable(s, False)
        If rs.Rows.Count > 0 Then
            Page.Response.Write("<script>window.location.href='" + Page.Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MatchIndex=-1&MainKey=" & G_objService.SB_MyTrim(rs.Rows(0)("CRMBaseNo")) & "';</script>")
        End If
    End Sub

    ''' <summary>
    ''' Builds, but does not run, an INSERT into SysAccLog. Numeric arguments are placed unquoted,
    ''' while the note and object number pass through SB_FormatSQLString. The time comes from
    ''' SB_GetTimeNow and the operator is the login person. For example, (0, -1, note, 8000, key, 3)
    ''' gives "Values(0,-1,'time','person',8000,'note','key',3)".
    ''' </summary>
    Function GetAccLogSQL(ByVal lLogType As Integer, ByVal lInvoID As Integer, ByVal strNote As String, ByVal cOverFeeAmount As Decimal, ByVal strObjectNo As String, ByVal lObjectType As Integer) As String
        Dim s As String

        '修改日志表
        s = "Insert Into SysAccLog ("
        s = s + "AccLogType,"
        s = s + "AccountID,"
        s = s + "OperateDate,"
        s = s + "OperatePersonNo,"
        s = s + "OverFeeAmount,"
        s = s + "OperateNote,"
        s = s + "ObjectNo,"
        s = s + "ObjectType"
        s = s + ") Values("
        s = s & lLogType & ","
        s = s & lInvoID & ","
        s = s + "'" & G_objService.SB_GetTimeNow() & "',"
        s = s + "'" & G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaVC.LoginInPersonNo) & "',"
        s = s & cOverFeeAmount & ","
        s = s + "'" & G_objService.SB_FormatSQLString(strNote) & "',"
        s = s + "'" & G_objService.SB_FormatSQLString(strObjectNo) & "',"
        s = s + "" & lObjectType & ""
        s = s + ")"

        GetAccLogSQL = s
    End Function
End Class

' Edits an existing quote or creates a new one through a single CRMQuote object that the page's
' handlers share within one request. Page_Load reads the customer, project, key and contract
' values from the request and takes the customer from the project row when one matches. On the
' first request it either loads the quote by m_lKeyID or prepares a new one, then copies it into
' the form with ShowFrObj. The save handler runs the other way: it reloads the record when
' editing, fills it from the form with SaveToObj, stamps the person and time, and writes it with
' SaveToDB. ShowFrObj and SaveToObj map the same fields in opposite directions, so a field added
' to one must also be added to the other.
Imports System.Web
Public Class CRMQuoteRec
    Inherits AWWebSvrCtl.SysPageBase                  'Page

    ''' <summary>
    ''' A new instance is built on every request. On a postback, the customer and project values
    ''' that Page_Load sets on it are replaced by SaveToObj before anything is saved.
    ''' </summary>
    Dim oCRMQuote As New AWCRMBase.CRMQuote           '建立报价单主控制对象
    Dim strCRMBaseNo As String                        '客户编码
    Dim strCRMProObjectNo As String                   '项目
    Public lMainKey As Integer                        '项目id
    Private strAgreementNo As String                  '合同号   由合同发起
#Region "自动生成" 
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This runs first so that the quote object already has the service before LoadFromDB or
        ' SaveToDB is called later in the request.
        oCRMQuote.SetService(G_objService)                                                '设定系统服务组件
        strCRMBaseNo = G_objService.SB_MyTrim(Request("CRMBaseNo"))                     '获取客户编码
        strCRMProObjectNo = G_objService.SB_MyTrim(Request("CRMProObjectNo"))           '获取项目编码
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        strAgreementNo = G_objService.SB_MyTrim(Request("lKey"))          '获取合同号


        ' Only a non-empty request value is copied, so when CRMBaseNo is absent the property is
        ' left untouched.
        If strCRMBaseNo.Length > 0 Then                                                                             '客户一线传值
            oCRMQuote.CRMBaseNo = strCRMBaseNo                                                                      '报价单客户编码
        End If
        If strCRMProObjectNo.Length > 0 Then                                                         '项目 序号
            oCRMQuote.CRMProObjectNo = strCRMProObjectNo                                  '报价单项目编码




            Dim pSQL As String = ""
            Dim pDataTable As DataTable = Nothing
            ' Doubling each single quote keeps a project number such as O'Neil inside the SQL
            ' string literal.
            pSQL = "Select CRMBaseNo From CRMProObject Where CRMProObjectNo='" & strCRMProObjectNo.Replace("'", "''") & "'"
            pDataTable = G_objService.DB_ExecSelectSQLTable(pSQL, False)

            ' The customer is taken from the project row when one matches, replacing any CRMBaseNo
            ' passed in the request; otherwise the CRMBaseNo from the request is kept.
            If pDataTable.Rows.Count > 0 Then
                oCRMQuote.CRMBaseNo = pDataTable.Rows(0)("CRMBaseNo")
            End If
        End If


        ' The form is filled only on the first request so that a postback keeps what the user
        ' typed in the controls, which the save handler then reads back through SaveToObj.
        If Not IsPostBack Then                                                            '第一次进入该页面时
            If m_lKeyID > 0 Then                                                          '由工作日历传来的ID初始化
                If oCRMQuote.LoadFromDB(m_lKeyID) Then
                    oCRMQuote.LastPersonNo = G_objService.LG_GetParaStr(101)              '获取当前登陆人员编码
                    oCRMQuote.LastDate = Now()
                    ShowFrObj()
                Else
                    ' When the load fails, the form is not filled and the error text is also
                    ' written straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oCRMQuote.ErrorMessage
                    Response.Write(oCRMQuote.ErrorMessage)
                End If
            Else                                               '工作日历新增时的初始化
                ' The save handler sets MakingDate again on its own fresh object, so the value set
                ' here lasts only for this request.
                oCRMQuote.MakingDate = Now()
                oCRMQuote.LastPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If
        Else

        End If
        '-----------------------合同发起  根据合同发起报价单--------------2015-07-28-------begin
        If strAgreementNo.Length > 0 Then
            mtCRMAgreementNo.Value = strAgreementNo
        End If

        '--------------------------------end---------------------------------------------------------
        Me.CtlTabExt1.FormPageIndex = 4002
        ' The tab control gets the current quote key, which is not above zero while the quote is
        ' new.
        Me.CtlTabExt1.TabPara(0) = m_lKeyID
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' The check runs on every request, after the form has been filled, using the quote object.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As System.Object, e As System.EventArgs) Handles BtnSave.ServerClick
        ' The record is reloaded before SaveToObj so that properties the form does not map keep
        ' their stored values when SaveToDB writes the object.
        If m_lKeyID > 0 Then                        '主控表已存在记录，根据LKeyID加载
            If oCRMQuote.LoadFromDB(m_lKeyID) Then  '加载已有记录进行修改
                SaveToObj()
                oCRMQuote.LastDate = Now()      '现在时间
                oCRMQuote.LastPersonNo = G_objService.LG_GetParaStr(101)   '当前登陆人员编码
                If oCRMQuote.SaveToDB() Then
                    ' View state records that the record has changed in the database.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.stsDBChanged
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oCRMQuote.ObjStatus) & "Save Data Error!" & oCRMQuote.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMQuote.ErrorMessage & "Key=" & Me.m_lKeyID
            End If
        Else                                           '新增加记录
            ' Any quote code typed into the form is overwritten a few lines below by a generated
            ' flow number, so a new quote's code never comes from the form.
            Call SaveToObj()

            oCRMQuote.MakingDate = Now()                                                   '录入时间
            oCRMQuote.MakingPersonNo = G_objService.LG_GetParaStr(101)                   ' 录入人
            oCRMQuote.QuotedPriceCode = G_objService.FL_GenerateFlowNo(1403, "")                                   '流水号
            If oCRMQuote.SaveToDB() Then
                ' After a successful insert, the new QuotedPriceID is passed on so the page can
                ' carry on with the saved record.
                Me.PageAfterSaveInit(oCRMQuote.QuotedPriceID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMQuote.ErrorMessage
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies each mapped property into its control, using the same field list as SaveToObj.
    ''' </summary>
    Private Sub ShowFrObj()
        mtCRMProObjectNo.Value = oCRMQuote.CRMProObjectNo                               '所属项目
        txtQuotedPriceCode.Value = oCRMQuote.QuotedPriceCode                            '报价单编号
        txtQuotedPriceTitle.Value = oCRMQuote.QuotedPriceTitle                          '报价单主题
        mtSalesContactsNo.Value = oCRMQuote.SalesContactsNo                             '销售联系人
        ctQuotedPriceStatus.Value = oCRMQuote.QuotedPriceStatus                         '报价单状态
        mtCompanyNo.Value = oCRMQuote.CompanyNo                                         '所属公司
        dtQuotedPriceDate.Value = oCRMQuote.QuotedPriceDate                             '报价日期
        dtValidityDate.Value = oCRMQuote.ValidityDate                                   '报价有效日期
        txtQuotedPriceContent.Value = oCRMQuote.QuotedPriceContent                      '报价内容
        mtApprovalPersonNo.Value = oCRMQuote.ApprovalPersonNo                           '传递率审人员
        txtAuditContent.Value = oCRMQuote.AuditContent                                  '审批意见
        mtCRMBaseNo.Value = oCRMQuote.CRMBaseNo                                         '客户名称
        mtCRMAgreementNo.Value = oCRMQuote.CRMAgreementNo                               '合同编号
        mtCRMContactNo.Value = oCRMQuote.CRMContactNo                                   '客户联系人
        txtPosition.Value = oCRMQuote.Position                                          '客户职位
        nmVATTaz.Value = oCRMQuote.VATTaz                                               '税点
        txtQuotationNote.Value = oCRMQuote.QuotationNote                                '报价备注
        ctQuotationType.Value = oCRMQuote.QuotationType                                 '报价類型
        mtPortNo.Value = oCRMQuote.PortNo
        mtSiteNo.Value = oCRMQuote.SiteNo
        mtConsignee.Value = oCRMQuote.Consignee
    End Sub

    ''' <summary>
    ''' Overwrites each mapped property from the form, including CRMBaseNo and CRMProObjectNo. On
    ''' save, the form values therefore win over anything Page_Load took from the request or from
    ''' the project lookup.
    ''' </summary>
    Private Sub SaveToObj()
        oCRMQuote.CRMProObjectNo = mtCRMProObjectNo.Value                               '所属项目
        oCRMQuote.QuotedPriceCode = txtQuotedPriceCode.Value                            '报价单编号
        oCRMQuote.QuotedPriceTitle = txtQuotedPriceTitle.Value                          '报价单主题
        oCRMQuote.SalesContactsNo = mtSalesContactsNo.Value                             '销售联系人
        oCRMQuote.QuotedPriceStatus = ctQuotedPriceStatus.Value                         '报价单状态
        oCRMQuote.CompanyNo = mtCompanyNo.Value                                         '所属公司
        oCRMQuote.QuotedPriceDate = dtQuotedPriceDate.Value                             '报价日期
        oCRMQuote.ValidityDate = dtValidityDate.Value                                   '报价有效日期
        oCRMQuote.QuotedPriceContent = txtQuotedPriceContent.Value                      '报价内容
        oCRMQuote.ApprovalPersonNo = mtApprovalPersonNo.Value                           '传递率审人员
        oCRMQuote.AuditContent = txtAuditContent.Value                                  '审批意见
        oCRMQuote.CRMBaseNo = mtCRMBaseNo.Value                                         '客户名称
        oCRMQuote.CRMAgreementNo = mtCRMAgreementNo.Value                               '合同编号
        oCRMQuote.CRMContactNo = mtCRMContactNo.Value                                   '客户联系人
        oCRMQuote.Position = txtPosition.Value                                          '客户职位
        oCRMQuote.VATTaz = nmVATTaz.Value                                               '税点
        oCRMQuote.QuotationNote = txtQuotationNote.Value                                '报价备注
        oCRMQuote.QuotationType = ctQuotationType.Value                                 '报价類型
        oCRMQuote.PortNo = mtPortNo.Value
        oCRMQuote.SiteNo = mtSiteNo.Value
        oCRMQuote.Consignee = mtConsignee.Value
    End Sub
#End Region
    Private Sub PrvCheck()
        PageChkPrvObject(0, oCRMQuote)
    End Sub
End Class

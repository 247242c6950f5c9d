Imports ADODB
Imports AWSysBase

''' <summary>
''' Shows and edits the customs clearance and inspection data of one bill, chosen by the MainKey
''' request value. Page_Load binds the business object to the session service and reads the key. On
''' the first request it loads the record and copies it into the controls through ShowFrObj, then
''' locks fields or the whole form depending on the current user. The save button runs DoSave, which
''' reloads the record, applies the form through SaveToObj, writes it back and redirects. ShowFrObj
''' and SaveToObj must stay mirrored field for field, or edits are lost or shown wrongly.
''' </summary>
Public Class FMSCustomerRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds both parts of the record: Obj_Custom for customs detail and Obj_HBill for bill-level
    ''' fields. It is created anew on every request, so it carries no data between postbacks until
    ''' LoadFromDB is called.
    ''' </summary>
    Public oHBL As New AWFMSMain.SvcCBPartBill
    ''' <summary>
    ''' Set in Page_Load on every request, including postbacks, so DoSave can rely on it being
    ''' present.
    ''' </summary>
    Public lMainKey As Integer
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '以下占位符声明是 Web 窗体设计器所必需的。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '注意:下列代码是 Web 窗体设计器所必需的。
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

#End Region
   
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service must be set before LoadFromDB, because the object reaches the database
        ' through it.
        oHBL.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        ' Runs only on the first request. On postback the controls keep the submitted values, so
        ' they are not overwritten with stored data before saving. With no positive key, the
        ' controls are filled from the object's unloaded state.
        If Not CBool(IsPostBack) Then
            If lMainKey > 0 Then
                If Not oHBL.LoadFromDB(lMainKey) Then
                    m_strErrorMsg = "Load Data Error!" & oHBL.ErrorMessage
                    Response.Write(oHBL.ErrorMessage)
                Else
                    ShowFrObj()
                End If
            Else
                ShowFrObj()
            End If
        Else
            
        End If

        ' This check runs on every request. Only when parameter 101 equals the fixed value on this
        ' line are the customs release person and date unlocked; otherwise both are locked.
        If G_objService.LG_GetParaStr(101) = "110000301" Then
            mtCustomRelPerNo.Locked = False
            dtCustomRelDate.Locked = False
        Else
            mtCustomRelPerNo.Locked = True
            dtCustomRelDate.Locked = True
        End If

        Dim sSQL As String
        ' Looks up the user group of the employee in parameter 101. Quotes are doubled so the
        ' value stays inside the SQL literal.
        sSQL = " select UserGroupNo from SysSetUserGroup" & _
               " where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim rsTmp As Recordset
        rsTmp = G_objService.DB_ExecSelectSQL(sSQL, False)

        If Not rsTmp.EOF Then
            ' Members of group 38 get the whole form locked through PageLockForm. Only the first
            ' row returned is checked.
            If G_objService.SB_MyVal(rsTmp.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
                Exit Sub
            End If
        End If
    End Sub


    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' Saves only an existing record. With a key of zero or less nothing happens, so this page
    ''' never creates a bill.
    ''' </summary>
    Private Function DoSave() As Boolean

        If lMainKey > 0 Then
            oHBL.SetService(G_objService)
            ' Reloading first means that fields absent from this form keep their stored values.
            ' SaveToObj then overwrites only the fields it maps.
            If oHBL.LoadFromDB(lMainKey) Then
                ' Marks the loaded object as edited so SaveToDB updates the record rather than
                ' inserting one.
                oHBL.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SSME_Edit

                SaveToObj()

                If Not oHBL.SaveToDB() Then
                    m_strErrorMsg = "Save Data Error!" & oHBL.ErrorMessage
                    Exit Function
                Else
                    ' Redirects to the same path with MainKey set to the saved bill ID. The fresh
                    ' first request then shows the stored values through ShowFrObj. The URL is
                    ' JavaScript-encoded because it sits inside a quoted script string.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" + System.Web.HttpUtility.JavaScriptStringEncode(Request.Url.GetLeftPart(UriPartial.Path).ToString()) + "?MainKey=" + CStr(oHBL.Obj_HBill.HBillID) + "';</script>")
                End If
            Else
                ' The message is stored in m_strErrorMsg but not written to the response, unlike
                ' the load failure in Page_Load.
                m_strErrorMsg = "Load Data Error!" & oHBL.ErrorMessage
            End If
        Else
           
        End If
    End Function

    ''' <summary>
    ''' Copies the record into the controls. Most values come from Obj_Custom; the EDI send date,
    ''' customs release person and date, and customs note come from Obj_HBill.
    ''' </summary>
    Private Sub ShowFrObj()
       

        ctCustomDestType.Value = oHBL.Obj_Custom.CustomDestType '清关去向
        ctCustomType.Value = oHBL.Obj_Custom.CustomType '报关类型
        ctCustomResultType.Value = oHBL.Obj_Custom.CustomResultType '报关结论
        txtReleaseCode.Value = oHBL.Obj_Custom.ReleaseCode '放行编号

        mtCustomAgentNo.Value = oHBL.Obj_Custom.CustomAgentNo '报关时代理
        mtCheckAgentNo.Value = oHBL.Obj_Custom.CheckAgentNo '报检时代理
        txtCustomDocCode.Value = oHBL.Obj_Custom.CustomDocCode '报关单号
        txtCheckDocCode.Value = oHBL.Obj_Custom.CheckDocCode '报检单号
        mtCustomStaffNo.Value = oHBL.Obj_Custom.CustomStaffNo '报关人员
        mtCheckStaffNo.Value = oHBL.Obj_Custom.CheckStaffNo '报检人员
        dtEDISendDate.Value = oHBL.Obj_HBill.EDISendDate 'EDI发出时间
        mtCustomDeClearPerNo.Value = oHBL.Obj_Custom.CustomDeClearPerNo '通关申报人员
        dtCustomDeClearDate.Value = oHBL.Obj_Custom.CustomDeClearDate '通关申报日期
        mtQuaClearPerNo.Value = oHBL.Obj_Custom.QuaClearPerNo '质检申报人员
        dtQuaClearDate.Value = oHBL.Obj_Custom.QuaClearDate '质检申报日期
        mtCustomsInsPerNo.Value = oHBL.Obj_Custom.CustomsInsPerNo '通关查验人员
        dtCustomsInsDate.Value = oHBL.Obj_Custom.CustomsInsDate '通关查验日期
        mtQuaCheckPerNo.Value = oHBL.Obj_Custom.QuaCheckPerNo '质检查验人员
        dtQuaCheckDate.Value = oHBL.Obj_Custom.QuaCheckDate '质检查验日期
        mtCustomRelPerNo.Value = oHBL.Obj_HBill.CustomRelPerNo '通关放行人员
        dtCustomRelDate.Value = oHBL.Obj_HBill.CustomRelDate '通关放行日期
        mtQuaRelPerNo.Value = oHBL.Obj_Custom.QuaRelPerNo '质检放行人员
        dtQuaRelDate.Value = oHBL.Obj_Custom.QuaRelDate '质检放行日期
        mtCustomClearPerNo.Value = oHBL.Obj_Custom.CustomClearPerNo '清关人员
        dtCustomClearDate.Value = oHBL.Obj_Custom.CustomClearDate '清关日期
        mtOrdersPersonNo.Value = oHBL.Obj_Custom.OrdersPersonNo '接单人员
        dtOrdersDate.Value = oHBL.Obj_Custom.OrdersDate '接单日期
        mtChaOrdersPerNo.Value = oHBL.Obj_Custom.ChaOrdersPerNo '下清关指令人员
        dtChaOrdersDate.Value = oHBL.Obj_Custom.ChaOrdersDate '下清关指令日期
        mtDelOrderPerNo.Value = oHBL.Obj_Custom.DelOrderPerNo '发放行通知人员
        dtDelOrderDate.Value = oHBL.Obj_Custom.DelOrderDate '发放行通知日期
        mtCustomRatePersonNo.Value = oHBL.Obj_Custom.CustomRatePersonNo '清关费确认人员
        dtCustomRateDate.Value = oHBL.Obj_Custom.CustomRateDate '清关费确认日期
        mtCustomRatePayPersonNo.Value = oHBL.Obj_Custom.CustomRatePayPersonNo '清关费确认支付人员
        dtCustomRatePayDate.Value = oHBL.Obj_Custom.CustomRatePayDate '清关费确认支付日期
        txtCustomsNote.Value = oHBL.Obj_HBill.CustomsNote '报关备注
        txtInspectionNote.Value = oHBL.Obj_Custom.InspectionNote '查验备注
        txtElectronRelNews.Value = oHBL.Obj_Custom.ElectronRelNews '电子放行单信息
        txtCustomRequire.Value = oHBL.Obj_Custom.CustomRequire '报关要求

    End Sub
    ''' <summary>
    ''' Mirrors ShowFrObj in the opposite direction and writes each value to the same part of the
    ''' object it was read from.
    ''' </summary>
    Private Sub SaveToObj()
        oHBL.Obj_Custom.CustomDestType = ctCustomDestType.Value '清关去向
        oHBL.Obj_Custom.CustomType = ctCustomType.Value '报关类型
        oHBL.Obj_Custom.CustomResultType = ctCustomResultType.Value '报关结论
        oHBL.Obj_Custom.ReleaseCode = txtReleaseCode.Value '放行编号

        oHBL.Obj_Custom.CustomAgentNo = mtCustomAgentNo.Value '报关时代理
        oHBL.Obj_Custom.CheckAgentNo = mtCheckAgentNo.Value '报检时代理
        oHBL.Obj_Custom.CustomDocCode = txtCustomDocCode.Value '报关单号
        oHBL.Obj_Custom.CheckDocCode = txtCheckDocCode.Value '报检单号
        oHBL.Obj_Custom.CustomStaffNo = mtCustomStaffNo.Value '报关人员
        oHBL.Obj_Custom.CheckStaffNo = mtCheckStaffNo.Value '报检人员
        oHBL.Obj_HBill.EDISendDate = dtEDISendDate.Value 'EDI发出时间
        oHBL.Obj_Custom.CustomDeClearPerNo = mtCustomDeClearPerNo.Value '通关申报人员
        oHBL.Obj_Custom.CustomDeClearDate = dtCustomDeClearDate.Value '通关申报日期
        oHBL.Obj_Custom.QuaClearPerNo = mtQuaClearPerNo.Value '质检申报人员
        oHBL.Obj_Custom.QuaClearDate = dtQuaClearDate.Value '质检申报日期
        oHBL.Obj_Custom.CustomsInsPerNo = mtCustomsInsPerNo.Value '通关查验人员
        oHBL.Obj_Custom.CustomsInsDate = dtCustomsInsDate.Value '通关查验日期
        oHBL.Obj_Custom.QuaCheckPerNo = mtQuaCheckPerNo.Value '质检查验人员
        oHBL.Obj_Custom.QuaCheckDate = dtQuaCheckDate.Value '质检查验日期
        oHBL.Obj_HBill.CustomRelPerNo = mtCustomRelPerNo.Value '通关放行人员
        oHBL.Obj_HBill.CustomRelDate = dtCustomRelDate.Value '通关放行日期
        ' The release flag is derived from the date rather than entered. A release date later than
        ' the threshold on this line sets the flag to 1. An empty or default date that does not
        ' exceed it sets the flag to 0, so clearing the date also clears the flag.
        If oHBL.Obj_HBill.CustomRelDate > "1900-01-01" Then
            oHBL.Obj_HBill.CustomRelFlag = 1
        Else
            oHBL.Obj_HBill.CustomRelFlag = 0
        End If
        oHBL.Obj_Custom.QuaRelPerNo = mtQuaRelPerNo.Value '质检放行人员
        oHBL.Obj_Custom.QuaRelDate = dtQuaRelDate.Value '质检放行日期
        oHBL.Obj_Custom.CustomClearPerNo = mtCustomClearPerNo.Value '清关人员
        oHBL.Obj_Custom.CustomClearDate = dtCustomClearDate.Value '清关日期
        oHBL.Obj_Custom.OrdersPersonNo = mtOrdersPersonNo.Value '接单人员
        oHBL.Obj_Custom.OrdersDate = dtOrdersDate.Value '接单日期
        oHBL.Obj_Custom.ChaOrdersPerNo = mtChaOrdersPerNo.Value '下清关指令人员
        oHBL.Obj_Custom.ChaOrdersDate = dtChaOrdersDate.Value '下清关指令日期
        oHBL.Obj_Custom.DelOrderPerNo = mtDelOrderPerNo.Value '发放行通知人员
        oHBL.Obj_Custom.DelOrderDate = dtDelOrderDate.Value '发放行通知日期
        oHBL.Obj_Custom.CustomRatePersonNo = mtCustomRatePersonNo.Value '清关费确认人员
        oHBL.Obj_Custom.CustomRateDate = dtCustomRateDate.Value '清关费确认日期
        oHBL.Obj_Custom.CustomRatePayPersonNo = mtCustomRatePayPersonNo.Value '清关费确认支付人员
        oHBL.Obj_Custom.CustomRatePayDate = dtCustomRatePayDate.Value '清关费确认支付日期
        oHBL.Obj_HBill.CustomsNote = txtCustomsNote.Value '报关备注
        oHBL.Obj_Custom.InspectionNote = txtInspectionNote.Value '查验备注
        oHBL.Obj_Custom.ElectronRelNews = txtElectronRelNews.Value '电子放行单信息
        oHBL.Obj_Custom.CustomRequire = txtCustomRequire.Value '报关要求
    End Sub
End Class

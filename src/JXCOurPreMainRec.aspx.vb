' Edits one pre-out header record held in oOutPreMain. On first load it either reads the record
' for m_lKeyID and copies it into the controls with ShowFrObj, or fills defaults for a new record.
' On every postback with a key the record is reloaded, so PrvCheck and the tab parameters see
' stored values. The save button runs DoSave, which reloads again, refuses a record whose
' OutMainID is set, copies controls into the object with SaveToObj and writes it. SetService must
' run before any load or save.
Imports System.Math
Imports System.Web
Imports Tatium.AWWMSMain
Imports AWWebSvrCtl
Public Class WMSJXCOurPreMainRec
    Inherits SysPageBase
    Public oOutPreMain As New MMSOutPreMain
   
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--------------------------------------------------------------
        '入口参数：Key=主键
        '返回参数：Key
        '--------------------------------------------------------------
        '特殊开始处理：数据初始化显示 Servie
        Me.oOutPreMain.SetService(G_objService)
        If Not Page.IsPostBack Then
            If m_lKeyID > 0 Then
                If Me.oOutPreMain.LoadFromDB(m_lKeyID) Then
                    Me.ShowFrObj()
                Else
                    ' The load error is both kept in m_strErrorMsg and written raw into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" + Me.oOutPreMain.ErrorMessage
                    Response.Write(Me.oOutPreMain.ErrorMessage)
                End If

            Else
                '新建时候的默认值。登录人、订单日期=当前、创建人。当前时间、仓库
                Me.oOutPreMain.MakingPersonNo = G_objService.LG_GetParaStr(101)
                Me.oOutPreMain.DeparmentNo = G_objService.LG_GetParaStr(100)
                Me.oOutPreMain.OutPrePersonNo = G_objService.LG_GetParaStr(101)
                Me.oOutPreMain.OutPreMainDate = Now
                Me.oOutPreMain.MakingDate = Now
                Me.oOutPreMain.WareHouseNo = G_objService.LG_GetParaStr(110)
                ' The customer default is read from a system value, unlike the other defaults,
                ' which come from session parameters.
                Me.oOutPreMain.PreOutCustomerNo = Me.G_objService.DB_GetSystemValue(21500)
                Me.ShowFrObj()
            End If
        ElseIf m_lKeyID > 0 Then
            ' Controls are not refilled here, so SaveToObj later reads the posted values. The
            ' reload only supplies OutMainID and OrderBillID to the steps below.
            Me.oOutPreMain.LoadFromDB(m_lKeyID)
        End If
        Me.BtnSave.Value = Me.G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = Me.G_objService.DB_GetFieldCaption(7004009)
        m_lInputChkIdx = 47010
        Me.mtPreOutCustomerNo.SelPara = "PreOutCustomerNo"
        Me.mtCustomerContactor.SelPara = "CustomerContactor"
        Me.mtPreBuyerNo.SelPara = "PreBuyerNo"
        ' PrvCheck runs after the load above, so the lock decision uses stored data, not posted
        ' data.
        PrvCheck()
        Me.CtlTabExt1.FormPageIndex = 10810
        ' For a new record m_lKeyID is 0 or less, so the tab receives "0" as its key.
        Me.CtlTabExt1.TabPara(0) = CStr(m_lKeyID)
        Me.CtlTabExt1.TabPara(1) = CStr(Me.oOutPreMain.OrderBillID)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        '特殊开始处理：按钮，保存，不可以重复使用
        Me.DoSave()
    End Sub

    Private Function DoSave() As Boolean
        If m_lKeyID > 0 Then
            If Me.oOutPreMain.LoadFromDB(m_lKeyID) Then
                ' The lock is checked on the freshly loaded record. A record linked to an out main
                ' after the page was rendered is still refused.
                If Me.oOutPreMain.OutMainID > 0 Then
                    m_strErrorMsg = "Data Locked!"
                    Return False
                End If
                ' SaveToObj runs after the load. Fields it does not set, such as
                ' OutPreMainQuantity, OutPreMainAmount, status and key, keep their stored values.
                Me.SaveToObj()
                If Me.oOutPreMain.SaveToDB() Then
                    ' PageAfterSaveInit receives the ID held by the object after saving, with an
                    ' empty string and 0.
                    Me.PageAfterSaveInit(Me.oOutPreMain.OutPreMainID, "", 0)
                Else
                    ' ObjStatus is written as its integer value to show what state the object was
                    ' in when saving failed.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(Me.oOutPreMain.ObjStatus)) & "Save Data Error!" + Me.oOutPreMain.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + Me.oOutPreMain.ErrorMessage & "Key=" & CStr(m_lKeyID)
            End If
        Else
            ' With no key, nothing was loaded on this postback. Fields SaveToObj does not set keep
            ' whatever the object held after Page_Load.
            Me.SaveToObj()
            If Me.oOutPreMain.SaveToDB() Then
                Me.PageAfterSaveInit(Me.oOutPreMain.OutPreMainID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" + Me.oOutPreMain.ErrorMessage
            End If
        End If

    End Function

    Private Sub ShowFrObj()
        ' Quantity and amount are shown here but SaveToObj never reads them back, so they are
        ' display-only on this page.
        Me.txtOutPreMainCode.Value = Me.oOutPreMain.OutPreMainCode
        Me.dtOutPreMainDate.Value = Me.oOutPreMain.OutPreMainDate
        Me.nmOutPreMainQuantity.Value = Me.oOutPreMain.OutPreMainQuantity
        Me.txtOutPreMainNote.Value = Me.oOutPreMain.OutPreMainNote
        Me.mtOutPrePersonNo.Value = Me.oOutPreMain.OutPrePersonNo
        Me.mtDeparmentNo.Value = Me.oOutPreMain.DeparmentNo
        Me.mtOutWareHouseNo.Value = Me.oOutPreMain.WareHouseNo
        Me.mtPreBuyerNo.Value = Me.oOutPreMain.PreBuyerNo
        Me.txtOutPreMainFlowNo.Value = Me.oOutPreMain.OutPreMainFlowNo
        Me.dtMakingDate.Value = Me.oOutPreMain.MakingDate
        Me.mtMakingPersonNo.Value = Me.oOutPreMain.MakingPersonNo
        Me.mtPreOutCustomerNo.Value = Me.oOutPreMain.PreOutCustomerNo
        Me.mtCustomerContactor.Value = Me.oOutPreMain.CustomerContactor
        Me.txtCustomerTel.Value = Me.oOutPreMain.CustomerTel
        Me.txtCustomerFax.Value = Me.oOutPreMain.CustomerFax
        Me.txtCustomerEmail.Value = Me.oOutPreMain.CustomerEmail
        Me.nmOutPreMainAmount.Value = Me.oOutPreMain.OutPreMainAmount
        Me.txtCustomerCode.Value = Me.oOutPreMain.CustomerCode
    End Sub

    '---------------------------------------------------------
    '保存数据到对象（不含状态、Key等）
    '---------------------------------------------------------
    Private Sub SaveToObj()
        ' Every editable control maps to exactly one property. A field added to ShowFrObj must
        ' also be added here to become editable.
        Me.oOutPreMain.OutPreMainCode = Me.txtOutPreMainCode.Value
        Me.oOutPreMain.OutPreMainDate = Me.dtOutPreMainDate.Value
        Me.oOutPreMain.OutPreMainNote = Me.txtOutPreMainNote.Value
        Me.oOutPreMain.OutPrePersonNo = Me.mtOutPrePersonNo.Value
        Me.oOutPreMain.DeparmentNo = Me.mtDeparmentNo.Value
        Me.oOutPreMain.WareHouseNo = Me.mtOutWareHouseNo.Value
        Me.oOutPreMain.PreBuyerNo = Me.mtPreBuyerNo.Value
        Me.oOutPreMain.OutPreMainFlowNo = Me.txtOutPreMainFlowNo.Value
        Me.oOutPreMain.MakingDate = Me.dtMakingDate.Value
        Me.oOutPreMain.MakingPersonNo = Me.mtMakingPersonNo.Value
        Me.oOutPreMain.PreOutCustomerNo = Me.mtPreOutCustomerNo.Value
        Me.oOutPreMain.CustomerContactor = Me.mtCustomerContactor.Value
        Me.oOutPreMain.CustomerTel = Me.txtCustomerTel.Value
        Me.oOutPreMain.CustomerFax = Me.txtCustomerFax.Value
        Me.oOutPreMain.CustomerEmail = Me.txtCustomerEmail.Value
        Me.oOutPreMain.CustomerCode = Me.txtCustomerCode.Value
    End Sub

    '特殊开始处理：检查数据处理状态
    Private Sub PrvCheck()
        ' Any OutMainID above zero locks the whole form. A record with OutMainID 0 stays editable.
        If oOutPreMain.OutMainID > 0 Then PageLockForm()
    End Sub
End Class

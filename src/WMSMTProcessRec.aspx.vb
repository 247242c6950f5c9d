' Edit page for one WMSMTProcess record. On the first request it either loads the record named by
' m_lKeyID or fills defaults for a new one, then copies the object into the form controls with
' ShowFrObj. When the save button posts back, DoSave copies the controls back with SaveToObj and
' calls SaveToDB. ShowFrObj and SaveToObj map the same fourteen properties in opposite directions,
' so a new field must be added to both. Failures are reported through m_strErrorMsg.
Imports Tatium.AWWMSMain
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Public Class WMSMTProcessRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' The constructor creates a new instance for every request, and ASP.NET builds a new page per
    ''' request, so edits are not kept in this object between postbacks.
    ''' </summary>
    Public oProcess As Tatium.AWWMSMain.WMSMTProcess  '处理对象

    Public Sub New()
        oProcess = New Tatium.AWWMSMain.WMSMTProcess()  '处理对象
    End Sub

    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        oProcess.SetService(G_objService)

        If Page.IsPostBack = False Then

            ' A key greater than zero means an existing record. Zero or a negative key starts a
            ' new one.
            If m_lKeyID > 0 Then
                If oProcess.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oProcess.ErrorMessage
                    Response.Write(oProcess.ErrorMessage)
                End If
            Else
                oProcess.SetService(G_objService)
                ' A new record starts with the current server time and with the values of service
                ' parameters 101 and 110.
                oProcess.MakingDate = Now()
                oProcess.MakingPersonNo = G_objService.LG_GetParaStr(101)   '使用当前登录者的编号
                oProcess.WareHouseNo = G_objService.LG_GetParaStr(110)      '使用当前仓库编号
                ShowFrObj()
            End If
        Else
        End If

        ' The button caption and tooltip come from field captions and are set on every request,
        ' postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)


        m_lInputChkIdx = 45900
        CtlTabExt1.FormPageIndex = 10241

        ' The current key is passed as the tab control's first parameter on every request.
        CtlTabExt1.TabPara(0) = m_lKeyID

        PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' For an existing key, the record is reloaded first and then overwritten from the controls, so
    ''' properties the form does not show keep their stored values. For a new record, the object
    ''' still holds the values from the constructor, SaveToObj fills it, and PageAfterSaveInit
    ''' receives the WMSProcessID read after SaveToDB.
    ''' </summary>
    Private Function DoSave() As Boolean

        If m_lKeyID > 0 Then
            If oProcess.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oProcess.SaveToDB() = True Then
                Else
                    m_strErrorMsg = "objStatus=" & CStr(oProcess.ObjStatus) & "Save Data Error!" & oProcess.ErrorMessage
                End If
            Else
                ' The message includes the key, which helps tell a missing record from a failed
                ' save.
                m_strErrorMsg = "Save Data But Load Error!" & oProcess.ErrorMessage & "Key=" & CStr(m_lKeyID)
            End If
        Else
            SaveToObj()
            If oProcess.SaveToDB() = True Then
                PageAfterSaveInit(oProcess.WMSProcessID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oProcess.ErrorMessage
            End If
        End If

    End Function

    Private Sub ShowFrObj()
        txtBomCode.Value = oProcess.BomCode
        txtRemberCode.Value = oProcess.RemberCode
        ctValidFlag.Value = oProcess.ValidFlag
        txtBomNameC.Value = oProcess.BomNameC
        ctProcessType.Value = oProcess.ProcessType
        txtBomNameE.Value = oProcess.BomNameE
        mtPackageID.Value = oProcess.PackageID
        mtCargoNo.Value = oProcess.CargoNo
        nmCargoQty.Value = oProcess.CargoQty
        mtCustomerNo.Value = oProcess.CustomerNo
        dtMakingDate.Value = oProcess.MakingDate
        mtWareHouseNo.Value = oProcess.WareHouseNo
        mtMakingPersonNo.Value = oProcess.MakingPersonNo
        txtProcessNote.Value = oProcess.ProcessNote
    End Sub

    Private Sub SaveToObj()
        oProcess.BomCode = txtBomCode.Value
        oProcess.RemberCode = txtRemberCode.Value
        oProcess.ValidFlag = ctValidFlag.Value
        oProcess.BomNameC = txtBomNameC.Value
        oProcess.ProcessType = ctProcessType.Value
        oProcess.BomNameE = txtBomNameE.Value
        oProcess.PackageID = mtPackageID.Value
        oProcess.CargoNo = mtCargoNo.Value
        ' CargoQty is the only field converted explicitly, and CDec turns the control's value into
        ' a Decimal.
        oProcess.CargoQty = CDec(nmCargoQty.Value)
        oProcess.CustomerNo = mtCustomerNo.Value
        oProcess.MakingDate = dtMakingDate.Value
        oProcess.WareHouseNo = mtWareHouseNo.Value
        oProcess.MakingPersonNo = mtMakingPersonNo.Value
        oProcess.ProcessNote = txtProcessNote.Value
    End Sub

    Private Sub ShowData(ByVal lInPreMainID As Integer)

    End Sub


    Private Sub PrvCheck()

    End Sub
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtBomCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRemberCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctValidFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtBomNameC As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctProcessType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtBomNameE As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtPackageID As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtCargoNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents nmCargoQty As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents mtCustomerNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtWareHouseNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtMakingPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtProcessNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents CtlTabExt1 As AWWebSvrCtl.CustomControls.CtlTabExt

End Class

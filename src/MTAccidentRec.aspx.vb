' Edit page for a single accident record. On first load it either fills the form from the record
' named by the MainKey request value or sets defaults for a new record. On save it copies the form
' into oMTAccident and writes it to the database. ShowFrObj and SaveToObj map the same fields in
' opposite directions, so a field added to one needs adding to the other. Both handlers call
' SetService before any load or save.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSysBase
Imports Fennoza.SysInterface


Public Class MTAccidentRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new object is created on every request, so state between requests travels only through the
    ''' form controls, MainKey and ViewState.
    ''' </summary>
    Private oMTAccident As AWSvcMain.MTAccident = New AWSvcMain.MTAccident
    Public strKey As String

    ''' <summary>
    ''' 页面加载
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oMTAccident.SetService(G_objService)

        ' This runs on postbacks too, because the page's Load event fires before
        ' BtnSave_ServerClick, which relies on strKey to choose between update and insert.
        strKey = G_objService.SB_MyTrim(Me.Request("MainKey"))
        If Not Page.IsPostBack Then
            If strKey.Length > 0 Then
                If oMTAccident.LoadFromDB(strKey) Then
                    G_objService.Sys_WriteDebug("AccidentNo", oMTAccident.AccidentNo)

                    ' The request key, not the loaded AccidentNo, goes into this field, and
                    ' SaveToObj later copies it back into AccidentNo.
                    txtAccidentNo.Value = strKey
                    ShowFrObj()
                End If
            Else
                ' These are defaults for a new record: the current time, the logged-in user as
                ' maker, ValidFlag 1 and SubLevel 4.
                dtMakingdate.Value = Now()
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaConstants.LoginUserNo)
                ctValidFlag.Value = 1
                ctSubLevel.Value = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' 修改/新增 确认
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oMTAccident.SetService(G_objService)

        If strKey.Length > 0 Then
            ' The stored record is loaded before the form values are copied over it, and a failed
            ' load skips the save and reports the key.
            If oMTAccident.LoadFromDB(strKey) Then
                SaveToObj()
                If oMTAccident.SaveToDB() Then
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.OSC_Loaded
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oMTAccident.ObjStatus)) & "Save Data Error!" & oMTAccident.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTAccident.ErrorMessage & "Key=" & strKey
            End If
        Else
            ' On the insert path nothing is loaded, so the object holds only form values, and
            ' PageAfterSaveInit receives the AccidentNo after saving.
            SaveToObj()
            If oMTAccident.SaveToDB() Then
                PageAfterSaveInit(oMTAccident.AccidentNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oMTAccident.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' object to page
    ''' </summary>
    Private Sub ShowFrObj()
        txtAcdNameC.Value = oMTAccident.AcdNameC
        mtMakingPersonNo.Value = oMTAccident.MakingPersonNo
        ctSubLevel.Value = oMTAccident.SubLevel
        txtAcdNameE.Value = oMTAccident.AcdNameE
        dtMakingdate.Value = oMTAccident.Makingdate
        ctAccidentType.Value = oMTAccident.AccidentType
        txtRemberCode.Value = oMTAccident.RemberCode
        mtDepartmentNo.Value = oMTAccident.DepartmentNo
        mtFatherNo.Value = oMTAccident.FatherNo
        txtNote.Value = oMTAccident.Note
        nmAcdSysPoint.Value = oMTAccident.AcdSysPoint
        ctValidFlag.Value = oMTAccident.ValidFlag

    End Sub

    ''' <summary>
    ''' page to object
    ''' </summary>
    Private Sub SaveToObj()
        oMTAccident.AccidentNo = txtAccidentNo.Value
        oMTAccident.AcdNameC = txtAcdNameC.Value
        oMTAccident.MakingPersonNo = mtMakingPersonNo.Value
        oMTAccident.SubLevel = ctSubLevel.Value
        oMTAccident.AcdNameE = txtAcdNameE.Value
        oMTAccident.Makingdate = dtMakingdate.Value
        oMTAccident.AccidentType = ctAccidentType.Value
        oMTAccident.RemberCode = txtRemberCode.Value
        oMTAccident.DepartmentNo = mtDepartmentNo.Value
        oMTAccident.FatherNo = mtFatherNo.Value
        oMTAccident.Note = txtNote.Value
        oMTAccident.AcdSysPoint = nmAcdSysPoint.Value
        oMTAccident.ValidFlag = ctValidFlag.Value

    End Sub

End Class

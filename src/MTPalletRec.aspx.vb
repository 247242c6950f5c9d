' Edits a single pallet record on a web page. On the first request it either loads the record
' named by the MainKey request value or starts a new one with a generated pallet number, then
' fills the form from it. On save it copies form values back onto the record and writes it to the
' database. ShowFrObj and SaveToObj cover the same field list, so a field added to one needs
' adding to the other.
Imports System
Imports System.web.ui
Imports System.web.ui.WebControls
Imports System.web.ui.HtmlControls

Imports AWSvcMain
Imports AWWebSvrCtl
Imports AWSysBase
Imports Tatium.SysFrmEntry
Imports System.Data.SqlClient

Public Class MTPalletRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Lives for one request only, so a postback must reload it before saving.
    ''' </summary>
    Public oMTPallet As New MTPallet
    ''' <summary>
    ''' Trimmed MainKey request value; empty means a new record.
    ''' </summary>
    Private strKey As String

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求该调用。
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before any load or save, since both go through the service.
        oMTPallet.SetService(G_objService)
        strKey = G_objService.SB_MyTrim(Request("MainKey"))

        ' Controls keep their posted values on postback, so the form is filled only on the first
        ' request.
        If Not IsPostBack Then
            If strKey.Length > 0 Then
                If oMTPallet.LoadFromDB(strKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMTPallet.ErrorMessage
                    Response.Write(oMTPallet.ErrorMessage)
                End If
            Else
                ' The generated number is shown in txtPalletNo, and SaveToObj later reads it back
                ' from there.
                oMTPallet.PalletNo = G_objService.SB_GetNextIndex("MTPallet", "PalletNo", "", "PLT16090001")
                ShowFrObj()

            End If
        Else

        End If

        ' Captions are set on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        m_lInputChkIdx = 50018
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' Existing record: reload it first so the object holds the stored record and its status
        ' before the form values overwrite it.
        If strKey.Length > 0 Then
            If oMTPallet.LoadFromDB(strKey) Then
                SaveToObj()
                If oMTPallet.SaveToDB Then
                    ' Kept in view state so the saved status survives the next postback.
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.Saved
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oMTPallet.ObjStatus)) & "Save Data Error!" & oMTPallet.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTPallet.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' New record: nothing to load, so the object is filled purely from the form.
            SaveToObj()
            If oMTPallet.SaveToDB Then
                ' Hands the new pallet number to the base page after a first save.
                PageAfterSaveInit(oMTPallet.PalletNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oMTPallet.ErrorMessage
            End If
        End If
    End Sub


    ''' <summary>
    ''' Copies each record field into its control, in the same order SaveToObj reads them back.
    ''' </summary>
    Private Sub ShowFrObj()
        txtPalletNo.Value = oMTPallet.PalletNo
        txtPalletNameC.Value = oMTPallet.PalletNameC
        txtPalletNameE.Value = oMTPallet.PalletNameE
        txtRemberCode.Value = oMTPallet.RemberCode
        ctValidFlag.Value = oMTPallet.ValidFlag
        ctDeleteFlag.Value = oMTPallet.DeleteFlag
        txtNote.Value = oMTPallet.Note
        txtStandarCode.Value = oMTPallet.StandarCode
        ctPltStatus.Value = oMTPallet.PltStatus
        ctPltType.Value = oMTPallet.PltType
        nmPltLength.Value = oMTPallet.PltLength
        nmPltWidth.Value = oMTPallet.PltWidth
        nmPltWeight.Value = oMTPallet.PltWeight
        txtRF1Code.Value = oMTPallet.RF1Code
        txtRF2Code.Value = oMTPallet.RF2Code
        txtRF3Code.Value = oMTPallet.RF3Code
        txtRF4Code.Value = oMTPallet.RF4Code
        mtContainerTypeNo.Value = oMTPallet.ContainerTypeNo
    End Sub

    ''' <summary>
    ''' Reverse of ShowFrObj: values come from the controls as posted.
    ''' </summary>
    Private Sub SaveToObj()
        oMTPallet.PalletNo = txtPalletNo.Value
        oMTPallet.PalletNameC = txtPalletNameC.Value
        oMTPallet.PalletNameE = txtPalletNameE.Value
        oMTPallet.RemberCode = txtRemberCode.Value
        oMTPallet.ValidFlag = ctValidFlag.Value
        oMTPallet.DeleteFlag = ctDeleteFlag.Value
        oMTPallet.Note = txtNote.Value
        oMTPallet.StandarCode = txtStandarCode.Value
        oMTPallet.PltStatus = ctPltStatus.Value
        oMTPallet.PltType = ctPltType.Value
        oMTPallet.PltLength = nmPltLength.Value
        oMTPallet.PltWidth = nmPltWidth.Value
        oMTPallet.PltWeight = nmPltWeight.Value
        oMTPallet.RF1Code = txtRF1Code.Value
        oMTPallet.RF2Code = txtRF2Code.Value
        oMTPallet.RF3Code = txtRF3Code.Value
        oMTPallet.RF4Code = txtRF4Code.Value
        oMTPallet.ContainerTypeNo = mtContainerTypeNo.Value
    End Sub

    ''' <summary>
    ''' Runs the base page's checks on the record object and on the form, once per request after
    ''' loading.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oMTPallet)
        PageChkPrvForm(0)
    End Sub

End Class

' Edits one process-detail record through a form of six fields. On the first request, a positive
' m_lKeyID loads that record and ShowFrObj copies it to the controls; otherwise the blank object's
' values are shown. On save, an existing key reloads the record, SaveToObj copies the controls
' back and the record is saved. A new record is first tied to the FatherID request value, and
' after saving, its new ID goes to PageAfterSaveInit. Every request sets the button captions and
' runs the privilege checks.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Tatium.AWWMSMain
Imports AWSysBase.SysConst

Public Class WMSMTPrcDetailRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oWMSMTPrcDetail As New Tatium.AWWMSMain.WMSMTPrcDetail

#Region " Web 窗体设计器生成的代码 "
    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求该调用。
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must come before LoadFromDB and SaveToDB, which run on this same object here and in the
        ' click handler.
        oWMSMTPrcDetail.SetService(G_objService)
        If Not IsPostBack Then
            'init Input Value
            If m_lKeyID > 0 Then
                If oWMSMTPrcDetail.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oWMSMTPrcDetail.ErrorMessage
                    Response.Write(oWMSMTPrcDetail.ErrorMessage)

                End If
            Else
                ShowFrObj()

            End If
        Else
        End If

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        m_lInputChkIdx = 45901
        ' Runs on every request, after m_lInputChkIdx is set.
        PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' Reloading before SaveToObj keeps the values of properties the form does not show.
            If oWMSMTPrcDetail.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oWMSMTPrcDetail.SaveToDB() Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.osoPrepare
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oWMSMTPrcDetail.ObjStatus)) & "Save Data Error!" & oWMSMTPrcDetail.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oWMSMTPrcDetail.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' Links the new detail to its parent process through the request value.
            oWMSMTPrcDetail.WMSProcessID = G_objService.SB_MyVal(Request("FatherID"))
            SaveToObj()

            If oWMSMTPrcDetail.SaveToDB() Then
                MyBase.PageAfterSaveInit(oWMSMTPrcDetail.WMSPrcDetailID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oWMSMTPrcDetail.ErrorMessage
            End If
        End If
    End Sub
    Private Sub ShowFrObj()
        ctPrcInnerType.Value = oWMSMTPrcDetail.PrcInnerType
        ctPrcDetailType.Value = oWMSMTPrcDetail.PrcDetailType
        mtSubCargoNo.Value = oWMSMTPrcDetail.SubCargoNo
        mtSubPackageID.Value = oWMSMTPrcDetail.SubPackageID
        nmSubCargoQty.Value = CDbl(oWMSMTPrcDetail.SubCargoQty)
        txtPrcDetailNote.Value = oWMSMTPrcDetail.PrcDetailNote


    End Sub
    ''' <summary>
    ''' Mirrors ShowFrObj field for field, so a field added to one must be added to the other.
    ''' </summary>
    Private Sub SaveToObj()
        oWMSMTPrcDetail.PrcInnerType = ctPrcInnerType.Value
        oWMSMTPrcDetail.PrcDetailType = ctPrcDetailType.Value
        oWMSMTPrcDetail.SubCargoNo = mtSubCargoNo.Value
        oWMSMTPrcDetail.SubPackageID = mtSubPackageID.Value
        ' CDbl on display and CDec here convert between the control's number and the decimal
        ' property.
        oWMSMTPrcDetail.SubCargoQty = CDec(nmSubCargoQty.Value)
        oWMSMTPrcDetail.PrcDetailNote = txtPrcDetailNote.Value


    End Sub
    Private Sub PrvCheck()
        PageChkPrvObject(0, oWMSMTPrcDetail)
        PageChkPrvForm(0)
    End Sub
End Class

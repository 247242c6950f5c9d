' Edits one employee record held in an MTDSVEmployee object. On the first request with a positive
' MainKey, Page_Load loads the record and copies it into the form. On postbacks the form keeps
' what the user typed. DoSave reloads the same key and copies the form back, so an existing record
' is updated; with no positive key it saves a new one. Failures leave text in m_strErrorMsg, and
' success writes a script that shows an alert and closes the window.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing.Color
Imports System.Web.HttpServerUtility
Imports System.Net.Mail
Imports System.Web.UI.HtmlControls
Imports AWFMSMain
Partial Public Class MTDSVEmployeeRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtRemberCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEmployeeNameC As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEmployeeNameE As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTeam As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctValidFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtDepartmentno As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtSectionNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtMakingPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtTEL As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEmail As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave1 As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnBack As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents nmFatherNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtClassNo As AWWebSvrCtl.CustomControls.CtlConst

    Public oMT As New MTDSVEmployee
    ''' <summary>
    ''' Holds the MainKey of the current request and stays -1 until Page_Load parses it; zero or
    ''' less means no record is loaded.
    ''' </summary>
    Dim strKey As Integer = -1

    Public Sub New()
        ' Page_Load is attached here rather than with Handles, so this handler is its only
        ' subscription.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        oMT.SetService(G_objService)
        strKey = G_objService.SB_MyVal(Request("MainKey"))
        ' Only the first request with a key fills the form; doing it on postback would overwrite
        ' the user's edits before the save handler reads them.
        If Not IsPostBack AndAlso strKey > 0 Then
            If oMT.LoadFromDB(strKey) Then ShowFrObj() Else m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
        End If
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Function DoSave() As Boolean

        Dim lKey As Integer
        ' MainKey is read again from the request, so the save follows the same URL the page was
        ' opened with.
        lKey = g_objService.SB_MyVal(Request("MainKey"))
        If lKey > 0 Then
            ' Loading first puts the stored record into oMT, so SaveToObj overwrites its fields
            ' and SaveToDB writes back to that record rather than starting a new one.
            If oMT.LoadFromDB(lKey) Then
                SaveToObj()
                If oMT.SaveToDB Then
                    Response.Write("<script>alert('Successfully!');window.close();</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oMT.ErrorMessage & "Key=" & Convert.ToString(lKey)
            End If
        Else
            ' With no key, oMT has not been loaded, so the form values become a new record.
            SaveToObj()
            If oMT.SaveToDB Then
                Response.Write("<script>alert('Successfully!');window.close();</script>")
            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If

    End Function

    ''' <summary>
    ''' Mirror of SaveToObj: a field added to the form must be mapped in both methods, or it will
    ''' show but not save, or save but not show.
    ''' </summary>
    Private Sub ShowFrObj()

        txtRemberCode.Value = oMT.RemberCode
        txtEmployeeNameC.Value = oMT.EmployeeNameC
        txtEmployeeNameE.Value = oMT.EmployeeNameE
        txtTeam.Value = oMT.Team


        ctValidFlag.Value = oMT.ValidFlag
        mtDepartmentno.Value = oMT.Departmentno
        mtSectionNo.Value = oMT.SectionNo

        dtMakingDate.Value = oMT.MakingDate
        mtMakingPersonNo.Value = oMT.MakingPersonNo

        txtEmail.Value = oMT.Email
        txtTEL.Value = oMT.TEL


    End Sub

    Private Sub SaveToObj()

        oMT.RemberCode = txtRemberCode.Value
        oMT.EmployeeNameC = txtEmployeeNameC.Value
        oMT.EmployeeNameE = txtEmployeeNameE.Value

        oMT.Team = txtTeam.Value
        oMT.ValidFlag = ctValidFlag.Value
        oMT.Departmentno = mtDepartmentno.Value
        oMT.SectionNo = mtSectionNo.Value
        oMT.MakingDate = dtMakingDate.Value
        oMT.MakingPersonNo = mtMakingPersonNo.Value

        oMT.Email = txtEmail.Value
        oMT.TEL = txtTEL.Value

    End Sub

    Private Sub PrvCheck()

    End Sub


End Class

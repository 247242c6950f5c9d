Imports AWSysBase
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient

Public Class TMSTest
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    Private oChk As New Tatium.AWFinMain.SvcCheckNote

    ''' <summary>
    ''' Stays -1 unless the MainKey request value parses to a number; any value of 0 or less is
    ''' treated as a new check note.
    ''' </summary>
    Private lMainKey As Integer = -1

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        ' CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        ' 不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This runs on every request, postbacks included, before BtnSave_ServerClick, so the click
        ' handler finds the service attached and lMainKey already set.
        oChk.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        If Not IsPostBack Then
            If lMainKey > 0 Then
                ' If loading fails, the error goes to m_strErrorMsg and is also written raw into
                ' the response, and the form stays empty.
                If oChk.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oChk.ErrorMessage
                    Me.Response.Write(oChk.ErrorMessage)
                End If
            Else
                ' A new note defaults to the current user (parameter 101), the current department
                ' (parameter 100) and type 1 for both note and statement type.
                oChk.MakingDate = Now
                oChk.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oChk.DepartmentNo = G_objService.LG_GetParaStr(100)
                oChk.CheckNoteType = 1
                oChk.StatementType = 1
                ShowFrObj()

            End If

        End If
    End Sub

    Private Sub BtnSave_ServerClick(sender As System.Object, e As System.EventArgs) Handles BtnSave.ServerClick
        Dim blBo As Boolean
        If lMainKey > 0 Then
            ' oChk is a fresh instance on each request, so the stored record is reloaded before
            ' the form value is applied; if the load fails, nothing is saved and no message is
            ' set.
            blBo = oChk.LoadFromDB(lMainKey)
            If blBo = True Then
                Call SaveToObj()
                oChk.LatestDate = Now
                oChk.LatestPersonNo = G_objService.LG_GetParaStr(101)
                If oChk.SaveToDB = False Then
                    m_strErrorMsg = "Save Data Error!" & oChk.ErrorMessage
                Else
                    ' On success the script sends the browser to the same path with MainKey set to
                    ' the saved CheckNoteID, so the page reopens in edit mode.
                    Me.Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oChk.CheckNoteID & "';</script>")
                End If
            End If
        Else
            oChk.SetService(G_objService)
            oChk.ClearData(False)
            oChk.ObjStatus = SysConst.SysObjStatusConstants.Draft
            Call SaveToObj()
            ' FlowNo(1) always gives the "APA" prefix, whatever CheckNoteType the form holds.
            oChk.CheckNoteFlowCode = FlowNo(1)
            If oChk.SaveToDB = False Then
                m_strErrorMsg = "Save Data Error!" & oChk.ErrorMessage
            Else
                Me.Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oChk.CheckNoteID & "';</script>")
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        mtChkObject.Value = oChk.CheckObjectNo


    End Sub

    Private Sub SaveToObj()
        oChk.CheckObjectNo = mtChkObject.Value
    End Sub

    ''' <summary>
    ''' FlowNo builds the prefix from "APA" for type 1 or "CHK" otherwise, plus the yyMMdd date,
    ''' giving 9 characters. It then asks SB_GetNextIndex for the next index among 12-character
    ''' codes that share that prefix, with "001" as the default. A result of three characters or
    ''' fewer is appended, so "APA" plus six date digits plus "001" makes a 12-character code. A
    ''' longer result is used as the whole code.
    ''' </summary>
    Public Function FlowNo(lMyCheckNoteType As Integer) As String
        Dim pre As String = "CHK"
        If lMyCheckNoteType = 1 Then
            pre = "APA"
        End If

        Try
            pre = pre & Format(Now, "yyMMdd")

            Dim nextindex As String = G_objService.SB_GetNextIndex("SvcCheckNote", "CheckNoteFlowCode", "substring(CheckNoteFlowCode,1,9)='" & pre & "'and len(CheckNoteFlowCode)=12", "001")
            If nextindex.Length > 3 Then
                pre = nextindex
            Else
                pre = pre & nextindex
            End If

        Catch ex As Exception
            ' The error is logged under "FlowNo" and then rethrown, so the save in
            ' BtnSave_ServerClick does not go ahead.
            G_objService.Sys_WriteDebug("FlowNo", ex.Message)
            Throw ex
        End Try

        Return pre
    End Function

End Class

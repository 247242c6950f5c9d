' Loads a project by the MainKey request value into the form on first display, or starts a new one
' with MakePerson from LG_GetParaStr(101) and MakeDate set to now. On postback nothing is
' reloaded. Page_Load fills the controls through ShowFrObj, then sets up the tab control and calls
' PrvCheck, which locks the whole form once the project status is non-zero.
Imports System.Web.UI


Imports System.Web.UI.WebControls

Public Class FRMProjectNew
    Inherits AWWebSvrCtl.SysPageBase
    Dim oFRMProject As New AWSvcMain.FRMProject()
    Public lMainKey As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oFRMProject.SetService(G_objService)
        Dim strMainKey As String = G_objService.SB_MyTrim(Request("MainKey"))
        ctProjectStatus.Locked = True
        If Not IsPostBack Then
            If strMainKey.Length > 0 Then
                ' CInt raises an error if MainKey is non-empty but not numeric. A failed load
                ' writes the error and returns, so the tab setup and PrvCheck below never run.
                If oFRMProject.LoadFromDB(CInt(strMainKey)) = False Then
                    m_strErrorMsg = "Load Data Error!" & oFRMProject.ErrorMessage
                    Response.Write(oFRMProject.ErrorMessage)
                    Exit Sub
                Else
                    ShowFrObj()
                End If
            Else
                oFRMProject.MakePerson = G_objService.LG_GetParaStr(101)
                oFRMProject.MakeDate = Now
                ShowFrObj()
            End If
        Else
            ' On postback the object is not reloaded, so only ProjectID is restored for the tab
            ' parameter below. Every other property, including ProjectStatus read by PrvCheck,
            ' keeps whatever the new object holds.
            If strMainKey.Length > 0 Then
                oFRMProject.ProjectID = CInt(strMainKey)
            End If
        End If
        m_lInputChkIdx = 100000001
        CtlTabExt1.FormPageIndex = 8000013
        CtlTabExt1.TabPara(0) = CStr(oFRMProject.ProjectID)
        PrvCheck()
    End Sub
    Private Sub ShowFrObj()

        txtProjectNo.Value = oFRMProject.ProjectNo
        txtProjectTitle.Value = oFRMProject.ProjectTitle
        dtStartDate.Value = oFRMProject.StartDate
        dtEndDate.Value = oFRMProject.EndDate
        ctProjectStatus.Value = oFRMProject.ProjectStatus
        txtProjectRemark.Value = oFRMProject.ProjectRemark
        mtMakePerson.Value = oFRMProject.MakePerson
        dtMakeDate.Value = oFRMProject.MakeDate
        ' CDate raises an error here if QuoteExpirationTime cannot be converted to a date.
        dtQuoteExpirationTime.Value = CDate(oFRMProject.QuoteExpirationTime)
    End Sub
    Private Sub PrvCheck()
        If oFRMProject.ProjectStatus <> 0 Then
            PageLockForm()
        End If
    End Sub
End Class

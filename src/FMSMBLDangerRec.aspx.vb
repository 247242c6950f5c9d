' Edits one dangerous-goods record tied to a house bill, held in the business object oDan.
' Page_Load reads MainKey and HBLID from the request and, on first display, either loads the
' stored record or shows a fresh object, copying values into the controls through ShowFrObj. The
' save button posts back into DoSave, which copies the controls into oDan through SaveToObj and
' writes it. ShowFrObj and SaveToObj map the same eleven control/property pairs in opposite
' directions, so a field added to one must be added to the other.
Option Strict Off
Option Explicit On 

Imports AWFMSMain.SvcOrderDanger

Public Class FMSMBLDangerRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtUNCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtClassCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtMFAGCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtIMDGCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtPackage As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtProperShpName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtFlashPoint As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEMS As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctMarinePollute As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtProperShpNameC As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtDangerNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave1 As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    ''' <summary>
    ''' A new instance is created on every request and is not kept across postbacks, which is why
    ''' DoSave reloads or clears it before saving.
    ''' </summary>
    Public oDan As New AWFMSMain.SvcOrderDanger
    ''' <summary>
    ''' A MainKey above zero selects the edit path in both Page_Load and DoSave. Otherwise a new
    ''' record is created under lHBLID.
    ''' </summary>
    Public lMainKey, lHBLID As Integer

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#Region " Web Form Designer Generated Code "

    Private designerPlaceholderDeclaration As System.Object

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        lMainKey = Me.G_objService.SB_MyVal(Request("MainKey"))
        lHBLID = Me.G_objService.SB_MyVal(Request("HBLID"))
        oDan.SetService(Me.G_objService)
        ' Controls are filled only on the first request. On postback they keep the posted values,
        ' so SaveToObj reads what the user typed.
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oDan.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    ' On a failed load the error text is stored in m_strErrorMsg and also written
                    ' straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oDan.ErrorMessage
                    Response.Write(oDan.ErrorMessage)
                End If
            Else
                ' A new record shows whatever values a freshly created oDan holds.
                Me.ShowFrObj()
            End If
        Else

        End If
        ' This is set on every request so the client-side GetDangerInfo handler stays attached
        ' after postbacks.
        txtUNCode.AttEvents = "onblur|GetDangerInfo()"
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Function DoSave() As Boolean
        ' The edit path reloads the stored row first, so only the form fields are overwritten and
        ' other columns keep their stored values. If the reload fails, nothing is saved and a load
        ' error message is set.
        If lMainKey > 0 Then
            oDan.SetService(Me.G_objService)
            If oDan.LoadFromDB(lMainKey) Then
                Call SaveToObj()
                If oDan.SaveToDB() = False Then
                    m_strErrorMsg = "Save Data Error!" & oDan.ErrorMessage
                Else
                    ' GetLeftPart(Path) drops the current query string. For example, a saved row
                    ' with ID 57 reloads as ?MainKey=57 and shows that record.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oDan.OrderDangerID & "';</script>")
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oDan.ErrorMessage
            End If
        Else
            oDan.SetService(Me.G_objService)
            ' Clearing the object and marking it New makes SaveToDB create a row. HBillID comes
            ' only from the request, because SaveToObj does not set it.
            oDan.ClearData(False)
            oDan.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatusNew
            oDan.HBillID = lHBLID
            Call SaveToObj()
            If oDan.SaveToDB() = False Then
                m_strErrorMsg = "Save Data Error!" & oDan.ErrorMessage
            Else
                ' After an insert, the reload carries the new OrderDangerID, so the next save
                ' takes the edit branch instead of inserting again.
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oDan.OrderDangerID & "';</script>")
            End If
        End If

    End Function

    Private Sub ShowFrObj()
        txtUNCode.Value = oDan.UNCode
        txtIMDGCode.Value = oDan.IMDGCode
        txtClassCode.Value = oDan.ClassCode
        txtPackage.Value = oDan.Package
        txtFlashPoint.Value = oDan.FlashPoint
        txtEMS.Value = oDan.EMS
        ' txtMFAGCode is bound to DeclareCode, and SaveToObj maps it back the same way.
        txtMFAGCode.Value = oDan.DeclareCode
        txtProperShpNameC.Value = oDan.ProperShpNameC
        txtProperShpName.Value = oDan.ProperShpName
        txtDangerNote.Value = oDan.DangerNote
        ctMarinePollute.Value = oDan.MarinePollute

    End Sub

    Private Sub SaveToObj()
        oDan.UNCode = txtUNCode.Value
        oDan.IMDGCode = txtIMDGCode.Value
        oDan.ClassCode = txtClassCode.Value
        oDan.Package = txtPackage.Value
        oDan.FlashPoint = txtFlashPoint.Value
        oDan.EMS = txtEMS.Value
        oDan.DeclareCode = txtMFAGCode.Value
        oDan.ProperShpNameC = txtProperShpNameC.Value
        oDan.ProperShpName = txtProperShpName.Value
        oDan.DangerNote = txtDangerNote.Value
        oDan.MarinePollute = ctMarinePollute.Value
    End Sub
End Class

''' <summary>
''' Web page that generates a range of codes through the oMBLCode object. On first load it fills the
''' department and warehouse fields from service parameters, and on every load it sets the save
''' button's caption, tooltip and a client-side check. On save it clears oMBLCode, copies the four
''' field values into it, and adds codes from the entered range. It then either writes an alert and
''' closes the window, or writes the error text.
''' </summary>
Public Class SysCodeMake
    Inherits AWWebSvrCtl.SysPageBase
    Public oMBLCode As New AWSvcMain.TsMBLCode

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults are set only on the first request, so values the user edited survive postbacks.
        If Page.IsPostBack = False Then
            Me.mtDepartmentNo.Value = G_objService.LG_GetParaStr(100)
            Me.mtWareHouseNo.Value = G_objService.LG_GetParaStr(110)
        End If
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' This text is put in front of the button's postback script, so the postback runs only
        ' when isOK() returns true.
        Me.BtnSave.Attributes("onclick") = "if(isOK())"
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oMBLCode.SetService(G_objService)

        oMBLCode.ClearData()
        oMBLCode.CodeType = ctCodeType.Value
        oMBLCode.DepartmentNo = Me.mtDepartmentNo.Value
        oMBLCode.CarrierNo = Me.mtCarrierNo.Value
        oMBLCode.WareHouseNo = Me.mtWareHouseNo.Value

        ' The result of AddCode picks the branch; on False, ErrorMessage holds the reason shown
        ' below.
        If oMBLCode.AddCode(txtMstCodeFrom.Value, txtMstCodeTo.Value) = True Then
            Dim strJS As String
            strJS = "alert('生成成功!')"
            Response.Write("<script>" & strJS & "</script>")
            strJS = "window.close()"
            Response.Write("<script>" & strJS & "</script>")
        Else
            m_strErrorMsg = oMBLCode.ErrorMessage
            Response.Write("错误：" + m_strErrorMsg)
            ' The response ends here, so the browser gets only the error text.
            Response.End()
        End If
    End Sub
End Class

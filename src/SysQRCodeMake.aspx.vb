' Generates a range of QR codes for the logged-in department and warehouse. On every load the page
' refills both fields from login parameters. It then reads the highest QRCode of length at least 7
' and proposes the next code as the start. On postback with a positive print quantity it also
' computes the end code. The save button passes department, warehouse and the from/to range to
' QRCodeTB.AddCode, then either reports success and closes the window or writes the error and ends
' the response.
Partial Public Class SysQRCodeMake
    Inherits AWWebSvrCtl.SysPageBase
    Public oQRCode As New AWSvcMain.QRCodeTB
    Private rs As New ADODB.Recordset

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此呼叫为 ASP.NET Web 窗体设计器所必需的。
        InitializeComponent()
    End Sub


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Page.IsPostBack = False Then
            mtDepartmentNo.Value = G_objService.LG_GetParaStr(100)
            mtWareHouseNo.Value = G_objService.LG_GetParaStr(110)
            '生成时获取最新的二维码最后一个
            rs = G_objService.DB_ExecSelectSQL("Select MAX(QRCode) From QRCodeTB Where LEN(QRCode)>=7", False)
            If rs.EOF = False Then
                Me.txtQRCodeFrom.Value = G_objService.SB_AddStringCount(G_objService.SB_MyTrim(rs.Fields(0).Value), 1)
            End If
        Else
            mtDepartmentNo.Value = G_objService.LG_GetParaStr(100)
            mtWareHouseNo.Value = G_objService.LG_GetParaStr(110)
            '生成时获取最新的二维码最后一个
            rs = G_objService.DB_ExecSelectSQL("Select MAX(QRCode) From QRCodeTB Where LEN(QRCode)>=7", False)
            If rs.EOF = False Then
                Me.txtQRCodeFrom.Value = G_objService.SB_AddStringCount(G_objService.SB_MyTrim(rs.Fields(0).Value), 1)
            End If
            ' The end code is that many steps past the current maximum. For example, a quantity of
            ' 5 gives maximum plus 5.
            If Me.nmPrintQty.Value > 0 Then
                Me.txtQRCodeTo.Value = G_objService.SB_AddStringCount(G_objService.SB_MyTrim(rs.Fields(0).Value), CInt(G_objService.SB_MyVal(Me.nmPrintQty.Value)))
            End If
        End If

        ' Typing in the quantity box calls AutoFromToBarCode on the client.
        Me.nmPrintQty.AttEvents = "onkeyup|AutoFromToBarCode()"

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        BtnSave.Attributes("onclick") = "if(isOK())"

    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim i As Integer

        ' The service is attached and old data cleared before the properties are set, so that
        ' AddCode works only on this request's values.
        oQRCode.SetService(G_objService)
        oQRCode.ClearData()
        oQRCode.DepartmentNo = mtDepartmentNo.Value
        oQRCode.WareHouseNo = mtWareHouseNo.Value
        If oQRCode.AddCode(txtQRCodeFrom.Value, txtQRCodeTo.Value) = True Then
            Response.Write("<script>" & "alert('生成成功!')" & "</script>")
            Response.Write("<script>" & "window.close()" & "</script>")
        Else
            m_strErrorMsg = oQRCode.ErrorMessage
            Response.Write("错误：" & m_strErrorMsg)
            ' Ending the response means only the error text is returned.
            Response.End()
        End If
    End Sub
End Class

' On first load only, it reads MainKey and FatherKey from the request, loads the bill for MainKey,
' and filters both list views to that bill's accounts in the current department, or reports the
' load error.
Partial Public Class FMSFeeRecCopy
    Inherits AWWebSvrCtl.SysPageBase
    Public oHBL As New AWFMSMain.SvcCBPartBill
    Public oOMSLs As New AWFMSMain.OMSLSOrder
    Public lFatherKey As Int32
    Public lMainKey As Int32
    Public lOBLID As Int32

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oHBL.SetService(G_objService)
        oOMSLs.SetService(G_objService)
        ' Keys are re-read on every request, postbacks included, so they are set before postback
        ' event handlers run.
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        lFatherKey = CInt(G_objService.SB_MyVal(Request("FatherKey")))

        If Not IsPostBack Then
            ' A MainKey of zero or less skips loading and leaves the list view filters unset.
            If lMainKey > 0 Then
                If oHBL.LoadFromDB(lMainKey) Then
                    ' Single quotes in the department value are doubled to keep it inside the SQL
                    ' literal, so A'B becomes A''B.
                    ctllistview1.AttSQL = " and svcaccount.hbillID =" & lMainKey & " and svcaccount.DepartmentNo ='" & G_objService.LG_GetParaStr(100).Replace("'", "''") & "'"
                    Ctllistview2.AttSQL = " and svcaccount.hbillID =" & lMainKey & " and svcaccount.DepartmentNo ='" & G_objService.LG_GetParaStr(100).Replace("'", "''") & "'"
                Else
                    m_strErrorMsg = "Load Data Error!" & oHBL.ErrorMessage
                    Response.Write(oHBL.ErrorMessage)
                End If
            End If
        End If
    End Sub

End Class

' Registers a receipt against a car bill identified by m_lKeyID. On the first request, Page_Load
' loads the bill and ShowFrObj fills the form, with the receipt person taken from a login
' parameter and the date set to now. Saving reloads the bill, copies the form back through
' SaveToObj and writes it. After a successful write, SubCarBillStatus updates the bill's status
' and a script closes the window. ViewState "VS_ObjStatus" records Loaded once a key is present.
Imports AWSysBase

Public Class TMSCarBillReceipt
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtReceiptCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtReceiptPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtReceiptDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtReceiptNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave1 As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnBack As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    ''' <summary>
    ''' A new instance is created per request, so each handler reloads it from the database before
    ''' reading or writing.
    ''' </summary>
    Private oTrkCarBill As Tatium.AWTruckMain.TrkCarBill = New Tatium.AWTruckMain.TrkCarBill

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置初始化页面的用户代码
        oTrkCarBill.SetService(G_objService)
        Dim objDefaultStatus As SysConst.SysObjStatusConstants = SysConst.SysObjStatusConstants.NotAssigned
        If IsPostBack = False Then
            If m_lKeyID > 0 Then
                objDefaultStatus = SysConst.SysObjStatusConstants.Loaded
                ' The status is stored only when a key is given; otherwise it stays NotAssigned
                ' and is not saved.
                Me.ViewState("VS_ObjStatus") = objDefaultStatus
                If oTrkCarBill.LoadFromDB(m_lKeyID) Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oTrkCarBill.ErrorMessage
                    Response.Write(oTrkCarBill.ErrorMessage)
                End If
            Else
                ' With no key, the form shows the unloaded object's default code and note.
                Call ShowFrObj()
            End If
        Else
        End If
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        ' Without a key the handler does nothing and gives no message.
        If m_lKeyID > 0 Then
            ' Reloading first means SaveToDB updates the existing record, and fields the form
            ' doesn't touch keep their stored values.
            If oTrkCarBill.LoadFromDB(m_lKeyID) Then
                Call SaveToObj()
                If oTrkCarBill.SaveToDB Then
                    ' The status update runs only after the save succeeds.
                    Call SubCarBillStatus(m_lKeyID)
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.Loaded
                    Response.Write("<script>alert('回单登记成功！');window.close();</script>")
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oTrkCarBill.ObjStatus) & "Save Data Error!" & oTrkCarBill.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oTrkCarBill.ErrorMessage & "Key=" & m_lKeyID
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        txtReceiptCode.Value = oTrkCarBill.ReceiptCode
        ' The person and date are not taken from the bill, so each visit prefills them afresh.
        mtReceiptPersonNo.Value = G_objService.LG_GetParaStr(101)
        dtReceiptDate.Value = Now()
        txtReceiptNote.Value = oTrkCarBill.ReceiptNote
    End Sub

    Private Sub SaveToObj()
        oTrkCarBill.ReceiptCode = txtReceiptCode.Value
        oTrkCarBill.ReceiptPersonNo = mtReceiptPersonNo.Value
        oTrkCarBill.ReceiptDate = dtReceiptDate.Value
        oTrkCarBill.ReceiptNote = txtReceiptNote.Value
    End Sub

    ''' <summary>
    ''' The inner join carries the ID condition, so only this bill is updated, and only if at least
    ''' one TrkTransBill row references it. Zero or negative IDs do nothing.
    ''' </summary>
    Sub SubCarBillStatus(ByVal lMyTrkCarBillID As Integer)
        If lMyTrkCarBillID > 0 Then
            Dim strMySql As String = ""
            Dim myTable As DataTable = Nothing

            strMySql = "Update"
            strMySql = strMySql + vbCrLf + vbTab + "TrkCarBill "
            strMySql = strMySql + vbCrLf + "Set "
            strMySql = strMySql + vbCrLf + vbTab + "CarBillStatus=215"
            strMySql = strMySql + vbCrLf + "From "
            strMySql = strMySql + vbCrLf + vbTab + "TrkTransBill Inner Join TrkCarBill On TrkTransBill.TrkCarBillID=TrkCarBill.TrkCarBillID"
            strMySql = strMySql + vbCrLf + vbTab + "And TrkCarBill.TrkCarBillID=" & lMyTrkCarBillID

            If (G_objService.DB_ExecUpdateSQL(strMySql, False)) Then

            End If
        End If
    End Sub

End Class

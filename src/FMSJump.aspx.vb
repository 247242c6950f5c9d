' Sends a request on to the record page that matches a bill's kind. The Type query value picks a
' whole bill (0, loaded through SvcCBWholeBill) or a part bill (1, loaded through SvcCBPartBill).
' The bill named by MainKey is loaded, and its AirSeaType and ImExType select the target page.
' MainKey, plus LoType when it is 1, is passed on in the query string. Other Type values, or type
' pairs not listed, produce no redirect.
Imports AWFMSMain
Imports AWSysBase

Public Class FMSJump
    Inherits AWWebSvrCtl.SysPageBase

    Public oOBL As New AWFMSMain.SvcCBWholeBill
    Public oHBL As New AWFMSMain.SvcCBPartBill
    Public lMainKey As Integer
    Public lType As Integer
    Public ltypes As Integer = 0
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lType = G_objService.SB_MyVal(Me.Request("Type"))
        lMainKey = G_objService.SB_MyVal(Me.Request("MainKey"))
        ltypes = G_objService.SB_MyVal(Me.Request("LoType"))
        Dim lairtype, limtype As Integer

        Dim strurl As String = ""
        If ltypes = 1 Then
            ' Only a LoType of exactly 1 is forwarded; for example, MainKey 12 with LoType 1 gives
            ' ?MainKey=12&LoType=1.
            strurl = "?MainKey=" & lMainKey & "&LoType=1"
        Else
            strurl = "?MainKey=" & lMainKey
        End If
        Select Case lType
            Case 0
                oOBL.SetService(G_objService)
                ' A load failure stores the object's message in m_strErrorMsg, and the type fields
                ' are read next either way.
                If Not oOBL.LoadFromDB(lMainKey) Then m_strErrorMsg = oOBL.ErrorMessage

                lairtype = oOBL.Obj_OrderBill.AirSeaType
                limtype = oOBL.Obj_OrderBill.ImExType
                ' AirSeaType 0 or 1 combined with ImExType 0 or 1 picks one of four master-bill
                ' pages.
                If lairtype = 0 And limtype = 0 Then
                    Response.Redirect("FMSMBLSERec.aspx" & strurl)
                ElseIf lairtype = 0 And limtype = 1 Then
                    Response.Redirect("FMSMBLSIRec.aspx" & strurl)
                ElseIf lairtype = 1 And limtype = 0 Then
                    Response.Redirect("FMSMBLAERec.aspx" & strurl)
                ElseIf lairtype = 1 And limtype = 1 Then
                    Response.Redirect("FMSMBLAIRec.aspx" & strurl)
                End If

            Case 1
                oHBL.SetService(G_objService)
                If Not oHBL.LoadFromDB(lMainKey) Then m_strErrorMsg = oHBL.ErrorMessage

                lairtype = oHBL.Obj_HBill.AirSeaType
                limtype = oHBL.Obj_HBill.ImExType

                If lairtype = 0 And limtype = 0 Then
                    Response.Redirect("FMSHBLSERec.aspx" & strurl)
                ElseIf lairtype = 0 And limtype = 1 Then
                    Response.Redirect("FMSHBLSIRec.aspx" & strurl)
                ElseIf lairtype = 1 And limtype = 0 Then
                    Response.Redirect("FMSHBLAERec.aspx" & strurl)
                ElseIf lairtype = 1 And limtype = 1 Then
                    Response.Redirect("FMSHBLAIRec.aspx" & strurl)
                ElseIf lairtype = 3 And limtype = 3 Then
                    Response.Redirect("FMScustomHBL.aspx" & strurl + "&type=0")
                ElseIf lairtype = 3 And limtype = 4 Then
                    Response.Redirect("FMScustomHBL.aspx" & strurl + "&type=2")
                ElseIf lairtype = 3 And limtype = 5 Then
                    Response.Redirect("FMScustomHBL.aspx" & strurl + "&type=-1")
                ElseIf lairtype = -1 And limtype = -1 Then
                    Response.Redirect("FMScustomHBL.aspx" & strurl + "&type=3")
                End If

        End Select
    End Sub

End Class

Imports AWFMSMain
Imports AWSysBase

''' <summary>
''' Same routing as FMSJump, but it always adds NewSQ=1 and never forwards LoType.
''' </summary>
Public Class FMSJumpSQ
    Inherits AWWebSvrCtl.SysPageBase

    Public oOBL As New AWFMSMain.SvcCBWholeBill
    Public oHBL As New AWFMSMain.SvcCBPartBill
    ''' <summary>
    ''' Record key read from the MainKey request value and passed both to LoadFromDB and to the
    ''' redirect query string.
    ''' </summary>
    Public lMainKey As Integer
    ''' <summary>
    ''' Selects which bill service loads the record: 0 for the whole bill, 1 for the part bill.
    ''' </summary>
    Public lType As Integer
    Public ltypes As Integer = 0
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lType = G_objService.SB_MyVal(Me.Request("Type"))
        lMainKey = G_objService.SB_MyVal(Me.Request("MainKey"))
        Dim lairtype, limtype As Integer

        ' Every target below gets this same query; for MainKey 42 it is "?MainKey=42&NewSQ=1".
        Dim strurl As String = "?MainKey=" & lMainKey & "&NewSQ=1"

        ' Any Type other than 0 or 1 loads nothing and redirects nowhere, so the page simply
        ' renders.
        Select Case lType
            Case 0
                oOBL.SetService(G_objService)
                ' A failed load only records the message; the type checks below still run on the
                ' bill object as it stands.
                If Not oOBL.LoadFromDB(lMainKey) Then m_strErrorMsg = oOBL.ErrorMessage

                lairtype = oOBL.Obj_OrderBill.AirSeaType
                limtype = oOBL.Obj_OrderBill.ImExType
                ' The (AirSeaType, ImExType) pair picks the page; for example (1, 0) with MainKey
                ' 42 redirects to FMSMBLAERec.aspx?MainKey=42&NewSQ=1, and any pair not listed
                ' gives no redirect.
                If lairtype = 0 And limtype = 0 Then
                    Response.Redirect("FMSMBLSERec.aspx" & strurl)
                ElseIf lairtype = 0 And limtype = 1 Then
                    Response.Redirect("FMSMBLSIRec.aspx" & strurl)
                ElseIf lairtype = 1 And limtype = 0 Then
                    Response.Redirect("FMSMBLAERec.aspx" & strurl)
                ElseIf lairtype = 1 And limtype = 1 Then
                    Response.Redirect("FMSMBLAIRec.aspx" & strurl)
                ElseIf lairtype = 3 And limtype = 3 Then
                    ' AirSeaType 3 pairs all go to FMScustomHBL.aspx, told apart by the appended
                    ' type value: ImExType 3 gives 0, 4 gives 2, 5 gives -1.
                    Response.Redirect("FMScustomHBL.aspx" & strurl + "&type=0")
                ElseIf lairtype = 3 And limtype = 4 Then
                    Response.Redirect("FMScustomHBL.aspx" & strurl + "&type=2")
                ElseIf lairtype = 3 And limtype = 5 Then
                    Response.Redirect("FMScustomHBL.aspx" & strurl + "&type=-1")
                End If

            Case 1
                oHBL.SetService(G_objService)
                ' As with the whole bill, a failed load only stores the message and routing still
                ' proceeds.
                If Not oHBL.LoadFromDB(lMainKey) Then m_strErrorMsg = oHBL.ErrorMessage

                lairtype = oHBL.Obj_HBill.AirSeaType
                limtype = oHBL.Obj_HBill.ImExType

                ' Only the four sea/air pairs are routed for house bills here. The (3,x) and
                ' (-1,-1) pairs produce no redirect.
                If lairtype = 0 And limtype = 0 Then
                    Response.Redirect("FMSHBLSERec.aspx" & strurl)
                ElseIf lairtype = 0 And limtype = 1 Then
                    Response.Redirect("FMSHBLSIRec.aspx" & strurl)
                ElseIf lairtype = 1 And limtype = 0 Then
                    Response.Redirect("FMSHBLAERec.aspx" & strurl)
                ElseIf lairtype = 1 And limtype = 1 Then
                    Response.Redirect("FMSHBLAIRec.aspx" & strurl)
                End If

        End Select
    End Sub

End Class

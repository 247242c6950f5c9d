''' <summary>
''' Records an actual departure date on one or more order bills, then ships them. On first load,
''' type 1 loads one whole bill and shows its date. Any other type walks the comma-separated key
''' list instead. For each bill it checks SvcHBill for part-bill rows with ChFlag=0, and if none are
''' found it calls OpDrawSheet. BtnSave_ServerClick relies on Page_Load having already parsed
''' strMainKey on the same request.
''' </summary>
Public Class FMSATDlDateRec
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Protected oOBL As New AWFMSMain.SvcCBWholeBill
    Protected oHBL As New AWFMSMain.SvcCBPartBill
    ''' <summary>
    ''' Comma-separated list of order bill ids, re-read from the query string on every request,
    ''' postbacks included.
    ''' </summary>
    Public strMainKey As String
    ''' <summary>
    ''' Type 1 selects single whole-bill mode, and every other value takes the batch path.
    ''' </summary>
    Public ltype As Integer

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        strMainKey = G_objService.SB_MyTrim(Request("MainKey"))
        ltype = G_objService.SB_MyVal(Request("type"))
        oOBL.SetService(G_objService)
        oHBL.SetService(G_objService)
        If Not Page.IsPostBack Then
            If Len(strMainKey) > 0 Then
                If ltype = 1 Then
                    oOBL.LoadFromDB(strMainKey)
                    dtATDDate.Value = oOBL.Obj_OrderBill.ATDDate
                Else
                    Dim i As Integer
                    For i = 1 To G_objService.SB_SeperateGetCount(strMainKey, ",")
                        Dim orderbillid As Integer
                        orderbillid = G_objService.SB_SeperateGetItem(strMainKey, i, ",")
                        Dim strsql = " select HBillID from SvcHBill where OrderBillID='" & orderbillid & "' and ChFlag=0 "
                        Dim rec As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strsql, False)
                        If Not rec.EOF Then
                            ' The HBillID value is itself split on commas, but the alert fires on
                            ' the first item, so only one part-bill id is ever reported.
                            For j = 1 To G_objService.SB_SeperateGetCount(G_objService.SB_MyTrim(rec.Fields("HBillID").Value), ",")
                                Dim hbillid As Integer
                                hbillid = G_objService.SB_SeperateGetItem(G_objService.SB_MyTrim(rec.Fields("HBillID").Value), j, ",")
                                Response.Write("<script>alert('ID=" & hbillid & "请先将分单进行抽单操作！" & oHBL.ErrorMessage & "'); parent.G_DialogClose();</script>")
                                ' Leaving here skips OpDrawSheet for this id and every later one,
                                ' while earlier ids in the list have already been processed.
                                Exit Sub
                            Next
                        End If
                        If oHBL.Obj_HBill.OpDrawSheet(orderbillid) = False Then
                            ' Failures are appended as HTML lines and the loop goes on with the
                            ' next id.
                            m_strErrorMsg &= "ID=" & orderbillid & "操作错误！" & oHBL.ErrorMessage & "<BR>"
                        End If
                    Next
                End If
            Else

            End If
        Else

        End If

        ' Captions are set on every request, so the button keeps its text after postbacks.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        oOBL.SetService(G_objService)
        Dim j As Integer
        Dim bSaved As Boolean = True
        If strMainKey > 0 Then
            Dim i As Integer
            For i = 1 To G_objService.SB_SeperateGetCount(strMainKey, ",")
                j = Val(G_objService.SB_SeperateGetItem(strMainKey, i, ","))
                ' A bill that fails to load is skipped without changing bSaved.
                If oOBL.LoadFromDB(j) Then
                    oOBL.Obj_OrderBill.ATDDate = dtATDDate.Value
                    ' "1900-01-01" counts as an empty date, and exiting here leaves earlier bills
                    ' already saved and shipped, with no success alert.
                    If oOBL.Obj_OrderBill.ATDDate = "1900-01-01" Then
                        Response.Write("<script>alert('日期不能为空!'); parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                    If oOBL.SaveToDB() = False Then
                        m_strErrorMsg &= " " & oOBL.ErrorMessage
                        bSaved = False
                    End If
                    ' Each bill in the list is shipped after its date is set.
                    If oOBL.DoShipping(j) = False Then
                        m_strErrorMsg &= " " & oOBL.ErrorMessage
                        bSaved = False
                    End If

                End If

            Next

        End If

        ' Success is reported only when every save and shipping in the list succeeded.
        If bSaved Then
            Response.Write("<script>alert('Save Successfully!'); parent.G_DialogClose();</script>")
        End If

    End Sub
End Class

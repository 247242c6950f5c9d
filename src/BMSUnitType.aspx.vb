' Edits the unit type name and fee note of one or more invoice fee rows named in the
' comma-separated InvoiceFee request value. On first load, one ID from that list is loaded through
' SvcInvoiceFee to fill the two text fields. Saving writes both fields to every listed ID in a
' single UPDATE. lOK records the outcome: -1 untouched, 0 failure, 1 success.
Imports AWFMSMainBase

Public Class BMSUnitType
    Inherits AWWebSvrCtl.SysPageBase

    Dim linvoiceFeeid As String = ""
    Public lOK As Integer = -1
    Dim lmyinvoID As Integer
    Protected objInvoiceFee As New Tatium.AWFinMain.SvcInvoiceFee
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objInvoiceFee.SetService(G_objService)

        linvoiceFeeid = G_objService.SB_MyTrim(Request("InvoiceFee"))
        ' Only this one record supplies the initial values, even when several IDs are passed.
        lmyinvoID = CInt(G_objService.SB_SeperateGetItem(linvoiceFeeid, 1, ","))
        If IsPostBack = False Then

            If lmyinvoID > 0 Then
                If objInvoiceFee.LoadFromDB(lmyinvoID) = False Then
                    m_strErrorMsg = "数据加载失败！"
                    lOK = 0
                Else
                    txtUnitTypeName.Value = objInvoiceFee.UnitTypeName '小类型
                    txtFeenote.Value = objInvoiceFee.FeeNote 'Note

                End If
            Else
                m_strErrorMsg = "未指定明细"
                lOK = 0
            End If
            Exit Sub
        End If
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        linvoiceFeeid = G_objService.SB_MyTrim(Request("InvoiceFee"))
        ' The integer-only check lets the raw list be spliced straight into the IN clause below.
        If linvoiceFeeid.Length > 0 AndAlso IsIDList(linvoiceFeeid) Then
            Dim errmsg As String = ""
            objInvoiceFee.SetService(G_objService)

            ' Single quotes are doubled for SQL literals, so it's becomes it''s.
            If G_objService.DB_ExecUpdateSQL("update SvcInvoiceFee set UnitTypeName='" & Replace(txtUnitTypeName.Value, "'", "''") & "',FeeNote='" & Replace(txtFeenote.Value, "'", "''") & "' where InvoiceFeeID in (" & linvoiceFeeid & ")", False) Then
                Response.Write("<script>alert('Save Successfully!');G_DialogClose();</script>")
                lOK = 1
            Else
                errmsg = objInvoiceFee.ErrorMessage
                m_strErrorMsg = "Save Data Error!" + errmsg
                lOK = 0
            End If

        Else
            m_strErrorMsg = "未获取到费用ID，保存失败"
            lOK = 0
        End If
    End Sub

    ''' <summary>
    ''' Each comma-separated piece must parse as an Integer after trimming, so "1, 2" passes but
    ''' "1,,2" fails on its empty piece.
    ''' </summary>
    Private Function IsIDList(ByVal strIDs As String) As Boolean
        For Each strID As String In strIDs.Split(","c)
            Dim nID As Integer
            If Not Integer.TryParse(Trim(strID), nID) Then Return False
        Next
        Return True
    End Function
End Class

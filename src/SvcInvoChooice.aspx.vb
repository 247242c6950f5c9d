' Reads house bill IDs (MainKeys) and an invoice ID (CheckID) from the request. On first load it
' limits mtInvoRullNo to the customer of those bills. Saving reports the chosen type through lOK.
Imports Tatium.AWSysBase
Imports Tatium.AWFinMain

Public Class SvcInvoChooice
    Inherits AWWebSvrCtl.SysPageBase

    '判定是否加载成功
    Public lOK As Int32 = -1
    Public strHBLIDs As String '主文件ID
    Public lCheckID As Int32 'Invoice的ID

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        strHBLIDs = G_objService.SB_MyTrim(Request("MainKeys"))
        lCheckID = G_objService.SB_MyVal(Request("CheckID"))
        If Not Page.IsPostBack Then

            Dim lstrSQL As String = ""
            Dim lstrIDs As New List(Of String)
            ' Only pieces that parse as whole numbers are kept, so "12, x,7" becomes the list 12
            ' and 7.
            For Each lstrItem As String In Split(strHBLIDs, ",")
                Dim lID As Long
                If Long.TryParse(Trim(lstrItem), lID) Then lstrIDs.Add(lID.ToString())
            Next
            lstrSQL = "select Top 1 SVCORDERCUSTOMER.CustomerNo  from SvcHBill "
            lstrSQL = lstrSQL & " inner JOIN SVCORDERCUSTOMER ON SVCHBILL.ORDERCUSTOMERID=SVCORDERCUSTOMER.ORDERCUSTOMERID "
            lstrSQL = lstrSQL & " and SvcHBill.HBillID in(" & String.Join(",", lstrIDs) & ") "
            lstrSQL = lstrSQL & " group by SVCORDERCUSTOMER.CustomerNo "
            Dim rsTemp As ADODB.Recordset
            rsTemp = G_objService.DB_ExecSelectSQL(lstrSQL, False)
            ' When no bill matches, AttSQL is left as it was and mtInvoRullNo is not narrowed.
            If rsTemp.EOF = False Then
                ' Single quotes are doubled so the customer number stays one string literal.
                mtInvoRullNo.AttSQL = " And ObjectNo='" & Replace(G_objService.SB_MyTrim(rsTemp.Fields("CustomerNo").Value), "'", "''") & "'"
            End If
            rsTemp.Close()
            If lCheckID > 0 Then
                ctChoiceType.Locked = True
            End If
            nmUSDExchangeRate.Value = 1
        End If
    End Sub


    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' A choice of 0 gives lOK 1, and any other value gives 2.
        If Me.ctChoiceType.Value = 0 Then
            lOK = 1
        Else
            lOK = 2
        End If
    End Sub
End Class

Imports Tatium.SysInterface
Imports System.Web.UI.WebControls
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports Tatium.AWB2C
Imports Tatium.AWFinMain

''' <summary>
''' Appends invoice numbers from up to three numeric ranges to the AccountCode of the SvcInvoice
''' named by the MainKey request value. First load shows the stored AccountCode in the text box. The
''' save click takes the box's current text, expands each usable range into consecutive numbers
''' joined with slashes, and writes the whole string back with a direct UPDATE. The outcome is
''' echoed to the response.
''' </summary>
Public Class TMSInvoiceNum
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents Form2 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtAccountCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents nmInvoiceFrom As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents numInvoiceTo As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmInvoiceFrom1 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents numInvoiceTo1 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmInvoiceFrom2 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents numInvoiceTo2 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    Dim lInvoiceID As Integer = 0
    Dim strAccountCode As String = ""

    Dim oInvo As New Tatium.AWFinMain.SvcInvoice
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oInvo.SetService(G_objService)
        ' Read on every request so the save handler's UPDATE targets the same invoice; the record
        ' itself is loaded only on first load and only when the ID is above zero.
        lInvoiceID = G_objService.SB_MyVal(Request("MainKey"))
        If Not IsPostBack Then
            If lInvoiceID > 0 Then
                If oInvo.LoadFromDB(lInvoiceID) Then
                    Me.txtAccountCode.Value = oInvo.AccountCode
                Else
                    m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
                    Response.Write(oInvo.ErrorMessage)
                End If
            End If
        End If


    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim intInvoiceFrom As Integer = 0
        Dim nminvoiceTo As Integer = 0
        Dim intInvoiceFrom1 As Integer = 0
        Dim nminvoiceTo1 As Integer = 0
        Dim intInvoiceFrom2 As Integer = 0
        Dim nminvoiceTo2 As Integer = 0
        intInvoiceFrom = nmInvoiceFrom.Value
        nminvoiceTo = numInvoiceTo.Value
        intInvoiceFrom1 = nmInvoiceFrom1.Value
        nminvoiceTo1 = numInvoiceTo1.Value
        intInvoiceFrom2 = nmInvoiceFrom2.Value
        nminvoiceTo2 = numInvoiceTo2.Value

        ' The box's current text is the base, so edits made there are kept and the ranges are
        ' appended after them.
        strAccountCode = txtAccountCode.Value

        ' -1 marks a range as unused; it changes only when both ends are above zero, and a To
        ' below From yields a negative count, so that range is skipped.
        Dim intCnt As Integer = -1
        Dim intCnt1 As Integer = -1

        Dim intCnt2 As Integer = -1
        If intInvoiceFrom > 0 And nminvoiceTo > 0 Then
            ' The count is an offset, so the loop runs intCnt+1 times: From 1001 and To 1003 gives
            ' 2 and adds 1001, 1002 and 1003.
            intCnt = nminvoiceTo - intInvoiceFrom
        End If

        If intInvoiceFrom1 > 0 And nminvoiceTo1 > 0 Then
            intCnt1 = nminvoiceTo1 - intInvoiceFrom1
        End If

        If intInvoiceFrom2 > 0 And nminvoiceTo2 > 0 Then
            intCnt2 = nminvoiceTo2 - intInvoiceFrom2
        End If
        ' Trace: box text "A" with range 1001 to 1003 becomes "A/1001/1002/1003"; an empty box
        ' becomes "1001/1002/1003" with no leading slash.
        If intCnt >= 0 Then

            For i As Integer = 0 To intCnt
                If strAccountCode.Length <= 0 Then
                    If i = 0 Then
                        strAccountCode = intInvoiceFrom
                    Else
                        strAccountCode = strAccountCode & "/" & intInvoiceFrom
                    End If

                Else
                    strAccountCode = strAccountCode & "/" & intInvoiceFrom
                End If
                ' From is advanced in place, so after the loop it holds To+1.
                intInvoiceFrom = intInvoiceFrom + 1
            Next
        End If


        ' The second range continues the same string after the first, using the same empty-start
        ' rule.
        If intCnt1 >= 0 Then
            For i As Integer = 0 To intCnt1
                If strAccountCode.Length <= 0 Then
                    If i = 0 Then
                        strAccountCode = intInvoiceFrom1
                    Else
                        strAccountCode = strAccountCode & "/" & intInvoiceFrom1
                    End If
                Else
                    strAccountCode = strAccountCode & "/" & intInvoiceFrom1
                End If
                intInvoiceFrom1 = intInvoiceFrom1 + 1

            Next
        End If

        ' The third range needs only the length check: once the first number is written, the
        ' string is no longer empty.
        If intCnt2 >= 0 Then
            For i As Integer = 0 To intCnt2
                If strAccountCode.Length <= 0 Then
                    strAccountCode = intInvoiceFrom2
                Else
                    strAccountCode = strAccountCode & "/" & intInvoiceFrom2
                End If
                intInvoiceFrom2 = intInvoiceFrom2 + 1

            Next
        End If

        ' Single quotes are doubled so an apostrophe stays inside the SQL string literal; the
        ' integer ID is appended as a number.
        Dim strSQL As String = "Update SvcInvoice set AccountCode='" & Replace(strAccountCode, "'", "''") & "' Where InvoiceID=" & lInvoiceID
        If G_objService.DB_ExecUpdateSQL(strSQL, False) = False Then
            m_strErrorMsg = "Load Data Error!" & oInvo.ErrorMessage
            Response.Write(m_strErrorMsg)
        Else
            ' The message is written to the response on both success and failure.
            m_strErrorMsg = "保存成功！"
            Response.Write(m_strErrorMsg)
        End If

    End Sub

End Class

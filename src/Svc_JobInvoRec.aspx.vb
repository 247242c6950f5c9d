Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Fennoza.AWFinMain
Imports AWFMSMain
Imports System.Drawing.Color
Partial Public Class SvcJobInvoRec
    Inherits AWWebSvrCtl.SysPageBase

    Public strKeyIDs As String

    Public lCurrType As Integer
    Public cExchangeRate As Decimal
    Public lTotalFeeAmount As Decimal
    Public lCheckID As Integer


    Public lOK As Integer = -1
    Public oInvoice As New SvcInvoice
    Public oHBL As New SvcCBPartBill

    Public strName As String = ""
    Public lRulNo As Integer

    Public Sub New()
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        SaveFeeToDB()

        ' lOK starts at -1 and becomes 1 once SaveFeeToDB returns.
        lOK = 1
    End Sub

    ''' <summary>
    ''' Sums the open charge amounts for the given bill IDs in one currency, and returns the billing
    ''' party number through strObjNo.
    ''' </summary>
    Private Function GetTotalFee(ByVal strKeyIDs As String, ByVal lCurrType As Integer, ByRef strObjNo As String) As Decimal

        Dim dtFee As DataTable
        Dim drFee As DataRow
        Dim strValue As String
        Dim strSafeIDs As String = ""
        Dim lKeyID As Long

        ' Only entries that parse as whole numbers are kept and rebuilt into the ID list, so "12,
        ' x,34" becomes "12,34".
        For Each strKeyID As String In Split(strKeyIDs & "", ",")
            If Long.TryParse(Trim(strKeyID), lKeyID) Then
                If strSafeIDs <> "" Then strSafeIDs = strSafeIDs & ","
                strSafeIDs = strSafeIDs & CStr(lKeyID)
            End If
        Next

        ' The result stays 0 and strObjNo stays unchanged when no row comes back.
        GetTotalFee = 0
        strValue = "Select isnull(sum(TotalFeeAmount),0) as SumTotalFe,SvcAccount.FeeObjectNo "
        strValue = strValue + " from SvcAccount "
        strValue = strValue + " inner join SvcHBill on  SvcAccount.HBillID =SvcHBill.HBillID "


        ' There is no WHERE clause, so these filters extend the inner join's ON condition, which
        ' gives the same rows for an inner join.
        strValue = strValue + " And  InvoID<0 and CreditDebitType=1  and SvcAccount.AccountType=0 and SvcAccount.InnerFeeType=0 and CurrencyType = " & CStr(lCurrType)
        strValue = strValue + " And SvcHBill.HBillID in(" & strSafeIDs & ")"

        strValue = strValue + " group by SvcAccount.FeeObjectNo "

        dtFee = g_objService.DB_ExecSelectSQLTable(strValue, False)
        If Not dtFee Is Nothing Then
            If dtFee.Rows.Count > 0 Then
                ' Rows are grouped per billing party, but only the first row's sum and party
                ' number are returned.
                drFee = dtFee.Rows(0)
                GetTotalFee = g_objService.SB_MyVal(drFee.Item("SumTotalFe"))
                strObjNo = g_objService.SB_MyTrim(drFee.Item("FeeObjectNo"))
            End If
        End If

    End Function

    ''' <summary>
    ''' Same as GetTotalFee, but the charges are picked through the check note's detail rows.
    ''' </summary>
    Private Function GetTotalFeebyChkID(ByVal lChkID As Integer, ByRef strObjNo As String) As Decimal

        Dim dtFee As DataTable
        Dim drFee As DataRow
        Dim strValue As String = ""

        GetTotalFeebyChkID = 0
        strValue = "select isnull(sum(TotalFeeAmount),0) as SumTotalFe,SvcAccount.FeeObjectNo"
        strValue = strValue + " from SvcCheckNoteDetail     "
        strValue = strValue + " inner join SvcAccount on SvcCheckNoteDetail.accountID = svcaccount.accountID "
        strValue = strValue + " inner join SvcHBill on  SvcAccount.HBillID =SvcHBill.HBillID "
        strValue = strValue + " And  InvoID<0 "
        strValue = strValue + " inner JOIN SVCCHECKNOTE  ON SVCCHECKNOTE.CHECKNOTEID=SVCCHECKNOTEDETAIL.CHECKNOTEID "
        strValue = strValue + " and SVCCHECKNOTE.CheckNoteID =" & CStr(lChkID)
        strValue = strValue + " group by SvcAccount.FeeObjectNo"

        dtFee = g_objService.DB_ExecSelectSQLTable(strValue, False)
        If Not dtFee Is Nothing Then
            If dtFee.Rows.Count > 0 Then
                drFee = dtFee.Rows(0)
                GetTotalFeebyChkID = g_objService.SB_MyVal(drFee.Item("SumTotalFe"))
                strObjNo = g_objService.SB_MyTrim(drFee.Item("FeeObjectNo"))
            End If
        End If

    End Function

End Class

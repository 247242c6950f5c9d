Namespace Global.Tatium.AWFinMain
    ''' <summary>
    ''' The checks and steps of invoicing statements of account (SvcInvoiceinfoChkAccNew): whether a
    ''' statement still has fees to invoice, the red (verification) invoice and the advance invoice.
    ''' </summary>
    Public Class SvcInvoiceBase
        Private m_objService As AWSysBase.SysServer

        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' True when statements oChkIDs (of credit/debit type lCdtDbtType) still hold fees on no
        ''' invoice. When all their fees are invoiced: False, with lInvoID the invoice they are on;
        ''' when they hold no fees of that type: False with the message.
        ''' </summary>
        Public Function ChangecheckInvo(ByVal oChkIDs As Object, ByVal lCdtDbtType As Integer, ByRef lInvoID As Integer) As Boolean
            ErrorMessage = ""
            lInvoID = -1
            Dim strIDs As String = SvcInvoice.IDList(oChkIDs)
            If strIDs = "" Then ErrorMessage = "没有对账单！" : Return False
            Dim oRow As DataRow = m_objService.DB_CmdTable("Select Count(*), Count(Case When Coalesce(SvcAccount.InvoID,-1)<0 Then 1 End), Max(SvcAccount.InvoID)" &
                " From SvcCheckNote Inner Join SvcCheckNoteDetail On SvcCheckNote.CheckNoteID=SvcCheckNoteDetail.CheckNoteID" &
                " Inner Join SvcAccount On SvcCheckNoteDetail.AccountID=SvcAccount.AccountID" &
                " Where SvcCheckNote.CheckNoteID In (" & strIDs & ") And Coalesce(SvcCheckNote.ChkCdtDbtType,0)=?", lCdtDbtType).Rows(0)
            If m_objService.SB_MyVal(oRow(0)) = 0 Then ErrorMessage = "对账单下没有费用！" : Return False
            If m_objService.SB_MyVal(oRow(1)) > 0 Then Return True
            lInvoID = CInt(m_objService.SB_MyVal(oRow(2)))
            ErrorMessage = "对账单已开票！"
            Return False
        End Function

        ''' <summary>Puts fees strFeeIDs on red invoice lInvoiceID, as MakInvoiceNew does.</summary>
        Public Function MakVerfiyInvoice(ByVal strFeeIDs As String, ByVal lInvoiceID As Integer, ByVal lCDType As Integer) As Boolean
            Dim oInvo As New SvcInvoice
            oInvo.SetService(m_objService)
            Dim bOK As Boolean = oInvo.MakInvoiceNew(strFeeIDs, lInvoiceID, lCDType)
            ErrorMessage = oInvo.ErrorMessage
            Return bOK
        End Function

        ''' <summary>
        ''' Makes oInvo the advance invoice of fees strFeeIDs: saved, with the fees on it. Gives its
        ''' key ("" when none was made) and its code in strCode; strCode stays "" when a fee is on an
        ''' invoice already.
        ''' </summary>
        Public Function MakeVerfiyInvoBase(ByVal oService As AWSysBase.SysServer, ByVal strFeeIDs As String, ByVal oInvo As SvcInvoice, ByRef strCode As String) As String
            m_objService = oService
            strCode = ""
            oInvo.SetService(oService)
            If Not oInvo.ChkFeeToInvo(strFeeIDs, oInvo.InvoiceType, oInvo.CurrencyType, 1) Then ErrorMessage = oInvo.ErrorMessage : Return ""
            ' Its total is the fees' net amount, receivables (1) less payables, as the page weighs it.
            If Not oInvo.SaveToDB() OrElse Not oInvo.MakInvoiceNew(strFeeIDs, oInvo.InvoiceID, 1) Then ErrorMessage = oInvo.ErrorMessage : Return ""
            strCode = oInvo.InvoiceCode
            Return CStr(oInvo.InvoiceID)
        End Function
    End Class
End Namespace

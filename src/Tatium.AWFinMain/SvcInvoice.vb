Namespace Global.Tatium.AWFinMain
    ''' <summary>An invoice made out from an account (table SvcInvoice, key InvoiceID).</summary>
    Public Class SvcInvoice
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcInvoice", "InvoiceID")
        End Sub

        Public Property InvoiceID As Integer
        Public Property InvoiceDate As Date
        Public Property InvoiceSpecies As Integer
        Public Property InvoiceServiceType As Integer
        Public Property FirstSHFlag As Integer
        Public Property InvoiceCode As String
        Public Property ObjectName As String
        Public Property CreditDebitType As Integer
        Public Property ISFMSFlag As Integer
        Public Property ISWMSFlag As Integer
        Public Property ISTMSFlag As Integer
        Public Property ServiceTransFlag As Integer
        Public Property SaveJosn As String
        Public Property ContractNo As String
        Public Property AccountCode As String
        Public Property OldAccountCode As String
        Public Property OldAccountCodeName As String
        Public Property SubRedFlag As Integer
        Public Property SubRedType As Integer
        Public Property SubRedDate As Date
        Public Property SubRedPersonNo As String
        Public Property SubRedNote As String
        Public Property InvoiceType As Integer
        Public Property CurrencyType As Integer
        ''' <summary>Tax rate, a value of list 9096002; a new invoice's is 1000 (0%), as the invoice pages default it.</summary>
        Public Property TaxRate As Integer = 1000
        Public Property AccountObjectNo As String
        Public Property DepartmentNo As String
        Public Property InnerType As Integer
        Public Property InvoSales As String
        Public Property TotalFeeAmount As Decimal
        Public Property OverFeeAmount As Decimal
        Public Property DRCode As String
        Public Property VessleName As String
        Public Property Voyage As String
        Public Property VoyageDate As Date
        Public Property JOBNO As String
        Public Property InvoiceNote As String
        Public Property LoadingPortName As String
        Public Property DeliveryPortName As String
        Public Property ApplyFlag As Integer
        Public Property PrintFlag As Integer
        Public Property DeleteFlag As Integer
        Public Property ReceiveFlag As Integer
        Public Property TransFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String
        Public Property LatestDate As Date
        Public Property LatestPersonNo As String

        ' Made for fees (SvcInvoiceinfo, the statement pages SvcInvoiceinfoChkAcc*, SvcBreakRateInvChkAcc,
        ' SvcMergeInvChkAcc, Svc_JobInvoRec); reviewed twice (SvcInvoFirstSH, SvcInvoSecondSH) or sent back.
        Public Property HBillID As Integer
        Public Property ApplyDate As Date
        Public Property ApplyPersonNo As String
        Public Property OverObject As String
        Public Property USDExchangeRate As Decimal
        Public Property SectionNo As String
        Public Property KPDepartmentNo As String
        Public Property ChkNoteFlowCode As String
        Public Property Cumulativesum As Integer
        Public Property TaxCode As String
        Public Property TaxAddress As String
        Public Property RMBBankCode As String
        Public Property RMBBankName As String
        Public Property DPContactPersonNo As String
        Public Property DPContactTel As String
        Public Property InteriorInvoiceType As Integer
        Public Property AccBillPayType As Integer
        Public Property SecondSHFlag As Integer
        Public Property RefFlag As Integer
        Public Property RefNote As String
        Public Property AnnexNum As String
        ''' <summary>How the invoice was sent (0 not yet); a sent one is no longer edited.</summary>
        Public Property SendType As Integer

        ''' <summary>A new batch number of invoices (flow-number rule 18601).</summary>
        Public Function FlowNo() As String
            Return m_objService.FL_GenerateFlowNo(18601, "")
        End Function

        ''' <summary>Whether invoice number strAccountCode is free: no other invoice than lInvoiceID holds it
        ''' (an empty number always is).</summary>
        Public Function invCode(ByVal strAccountCode As String, ByVal lInvoiceID As Integer) As Boolean
            If Trim(strAccountCode & "") = "" Then Return True
            Return m_objService.DB_CmdTable("select InvoiceID from SvcInvoice where AccountCode = ? and InvoiceID <> ?", Trim(strAccountCode), lInvoiceID).Rows.Count = 0
        End Function

        ''' <summary>The number of a regular invoice of a statement (flow-number rule 96002).</summary>
        Public Function GFlowNo() As String
            Return m_objService.FL_GenerateFlowNo(96002, "")
        End Function

        ''' <summary>The number of an advance invoice (flow-number rule 96003).</summary>
        Public Function YFlowNo() As String
            Return m_objService.FL_GenerateFlowNo(96003, "")
        End Function

        ''' <summary>The Chinese name of business object strObjectNo ("" when there is none).</summary>
        Public Function GetMTObjectName(ByVal strObjectNo As String) As String
            Dim oTable As DataTable = m_objService.DB_CmdTable("Select ObjectNameC From MTObject Where ObjectNo=?", strObjectNo & "")
            Return If(oTable.Rows.Count > 0, m_objService.SB_MyTrim(oTable.Rows(0)(0)), "")
        End Function

        ''' <summary>The whole numbers a list of keys holds ("12,15", "'12','15'", 12) as "12,15"; "" when none.</summary>
        Public Shared Function IDList(ByVal oIDs As Object) As String
            Return String.Join(",", Regex.Matches(oIDs & "", "\d+").Cast(Of Match)().Select(Function(m) CStr(CLng(m.Value))))
        End Function

        ''' <summary>The fees (SvcOrderFee.OrderFeeID, "1,2") of statements oChkIDs on no invoice yet, of tax rate lTaxRate (all when below 0).</summary>
        Public Shared Function GetChkBreakFeeIDs(ByVal oService As AWSysBase.SysServer, ByVal oChkIDs As Object, ByVal lTaxRate As Integer) As String
            Dim strIDs As String = IDList(oChkIDs)
            If strIDs = "" Then Return ""
            Dim oTable As DataTable = oService.DB_CmdTable("Select SvcOrderFee.OrderFeeID From SvcCheckNoteDetail" &
                " Inner Join SvcAccount On SvcCheckNoteDetail.AccountID=SvcAccount.AccountID" &
                " Inner Join SvcOrderFee On SvcOrderFee.AccountID=SvcAccount.AccountID" &
                " Where SvcCheckNoteDetail.CheckNoteID In (" & strIDs & ") And Coalesce(SvcAccount.InvoID,-1)<0" &
                " And (?<0 Or SvcAccount.TaxRateType=?) Order By SvcOrderFee.OrderFeeID", lTaxRate, lTaxRate)
            Return String.Join(",", oTable.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        End Function

        ''' <summary>The fees of statements oChkIDs on no invoice yet ("1,2").</summary>
        Public Shared Function GetGetFeeIDsByChkID(ByVal oService As AWSysBase.SysServer, ByVal oChkIDs As Object) As String
            Return GetChkBreakFeeIDs(oService, oChkIDs, -1)
        End Function

        ''' <summary>
        ''' Whether fees strFeeIDs may go on one invoice: they exist, none is on an invoice yet, and
        ''' fees in another currency than lCurrType come with an exchange rate.
        ''' </summary>
        Public Function ChkFeeToInvo(ByVal strFeeIDs As String, ByVal lInvoiceType As Integer, ByVal lCurrType As Integer, ByVal dRate As Double) As Boolean
            ErrorMessage = ""
            Dim strIDs As String = IDList(strFeeIDs)
            If strIDs = "" Then ErrorMessage = "没有可开票的费用！" : Return False
            Dim oRow As DataRow = m_objService.DB_CmdTable("Select Count(*), Count(Case When Coalesce(SvcAccount.InvoID,-1)>0 Then 1 End)," &
                " Count(Case When Coalesce(SvcAccount.CurrencyType,0)<>? Then 1 End) From SvcOrderFee" &
                " Inner Join SvcAccount On SvcOrderFee.AccountID=SvcAccount.AccountID Where SvcOrderFee.OrderFeeID In (" & strIDs & ")", lCurrType).Rows(0)
            If m_objService.SB_MyVal(oRow(0)) = 0 Then
                ErrorMessage = "费用不存在！"
            ElseIf m_objService.SB_MyVal(oRow(1)) > 0 Then
                ErrorMessage = "有费用已开票，不能再开票！"
            ElseIf m_objService.SB_MyVal(oRow(2)) > 0 AndAlso dRate <= 0 Then
                ErrorMessage = "费用币种与发票币种不同，请输入汇率！"
            End If
            Return ErrorMessage = ""
        End Function

        ''' <summary>
        ''' Puts the accounts of fees strFeeIDs that are on no invoice yet on invoice lInvoiceID
        ''' (SvcAccount.InvoID, InvoiceCode) and sets the invoice's total (SetTotal, by lCDType). False
        ''' when no account was free.
        ''' </summary>
        Public Function MakInvoiceNew(ByVal strFeeIDs As String, ByVal lInvoiceID As Integer, ByVal lCDType As Integer) As Boolean
            ErrorMessage = ""
            Dim strIDs As String = IDList(strFeeIDs)
            If strIDs = "" Then ErrorMessage = "没有可开票的费用！" : Return False
            Dim oDone As DataTable = m_objService.DB_CmdTable("Update SvcAccount Set InvoID=?, InvoiceCode=(Select InvoiceCode From SvcInvoice Where InvoiceID=?)" &
                " Where Coalesce(InvoID,-1)<0 And AccountID In (Select AccountID From SvcOrderFee Where OrderFeeID In (" & strIDs & ")) Returning AccountID", lInvoiceID, lInvoiceID)
            If oDone.Rows.Count = 0 Then ErrorMessage = "费用已开票或不存在！" : Return False
            SetTotal(lInvoiceID, lCDType)
            Return True
        End Function

        ''' <summary>Sets the total of invoice lInvoiceID from its accounts: those of credit/debit type lCDType add, the others subtract.</summary>
        Public Sub SetTotal(ByVal lInvoiceID As Integer, ByVal lCDType As Integer)
            Dim oSum As DataTable = m_objService.DB_CmdTable("Update SvcInvoice Set TotalFeeAmount=(Select Coalesce(Sum(Case When Coalesce(CreditDebitType,0)=? Then TotalFeeAmount Else -TotalFeeAmount End),0)" &
                " From SvcAccount Where InvoID=?) Where InvoiceID=? Returning TotalFeeAmount", lCDType, lInvoiceID, lInvoiceID)
            If oSum.Rows.Count > 0 AndAlso InvoiceID = lInvoiceID Then TotalFeeAmount = CDec(m_objService.SB_MyVal(oSum.Rows(0)(0)))
        End Sub

        ''' <summary>Sets whether invoice lInvoiceID may be applied for (ApplyFlag).</summary>
        Public Function ChangeAppFlag(ByVal lInvoiceID As Integer, ByVal lFlag As Integer) As Boolean
            Return m_objService.DB_CmdTable("Update SvcInvoice Set ApplyFlag=? Where InvoiceID=? Returning InvoiceID", lFlag, lInvoiceID).Rows.Count > 0
        End Function

        ''' <summary>The first review of invoice lInvoiceID (1 passes, 0 takes it back; not once it has passed the second).</summary>
        Public Function FirstInvSH(ByVal lInvoiceID As Integer, ByVal lFlag As Integer) As Boolean
            If Not LoadFromDB(lInvoiceID) Then Return False
            If lFlag = 0 AndAlso SecondSHFlag = 1 Then ErrorMessage = "发票已复审，不能取消初审！" : Return False
            FirstSHFlag = lFlag
            If lFlag = 1 Then RefFlag = 0
            Return SaveReviewed()
        End Function

        ''' <summary>The second review of invoice lInvoiceID (1 passes, only after the first; 0 takes it back).</summary>
        Public Function SecondInvSH(ByVal lInvoiceID As Integer, ByVal lFlag As Integer) As Boolean
            If Not LoadFromDB(lInvoiceID) Then Return False
            If lFlag = 1 AndAlso FirstSHFlag <> 1 Then ErrorMessage = "发票未初审，不能复审！" : Return False
            SecondSHFlag = lFlag
            Return SaveReviewed()
        End Function

        ''' <summary>A review (lStep 1 the first, 2 the second) of invoice lInvoiceID: lFlag, or sending it back (lRefFlag 1) with strRefNote.</summary>
        Public Function ReviewInvo(ByVal lInvoiceID As Integer, ByVal lStep As Integer, ByVal lFlag As Integer, ByVal lRefFlag As Integer, ByVal strRefNote As String) As Boolean
            If lRefFlag = 1 Then Return RefuseInvo(lInvoiceID, strRefNote)
            Return If(lStep = 1, FirstInvSH(lInvoiceID, lFlag), SecondInvSH(lInvoiceID, lFlag))
        End Function

        ''' <summary>Sends invoice lInvoiceID back to its maker with the reason strNote: its reviews and application are undone.</summary>
        Public Function RefuseInvo(ByVal lInvoiceID As Integer, ByVal strNote As String) As Boolean
            If Not LoadFromDB(lInvoiceID) Then Return False
            RefFlag = 1
            RefNote = strNote & ""
            FirstSHFlag = 0
            SecondSHFlag = 0
            ApplyFlag = 0
            Return SaveReviewed()
        End Function

        Private Function SaveReviewed() As Boolean
            LatestPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            LatestDate = Now
            Return SaveToDB()
        End Function
    End Class
End Namespace

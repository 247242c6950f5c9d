Namespace Global.Tatium.AWFinMain
    ''' <summary>A statement of account sent to a customer or supplier (table SvcCheckNote, key
    ''' CheckNoteID); its accounts are its lines (SvcCheckNoteDetail).</summary>
    Public Class SvcCheckNote
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcCheckNote", "CheckNoteID")
        End Sub

        Public Property CheckNoteID As Integer
        Public Property CheckNoteFlowCode As String
        Public Property CheckNoteCode As String
        Public Property CheckObjectNo As String
        Public Property CheckNoteType As Integer
        Public Property InnerFeeType As Integer
        Public Property InnerType As Integer
        Public Property CheckContactNo As String
        Public Property CheckContactTel As String
        Public Property CheckContactEmail As String
        Public Property ChkCdtDbtType As Integer
        Public Property ChkTotalAmount As Decimal
        Public Property ChkCurrType As Integer
        Public Property CheckNote As String
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        Public Property StatementDate As Date
        Public Property StatementType As Integer
        Public Property ISFMSFlag As Integer
        Public Property ISWMSFlag As Integer
        Public Property ISTMSFlag As Integer
        Public Property DeleteFlag As Integer
        Public Property FinishFlag As Integer
        Public Property PrintFlag As Integer
        Public Property CheckOverFlag As Integer
        Public Property DepartmentNo As String
        Public Property SectionNo As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LatestPersonNo As String
        Public Property LatestDate As Date
        Public Property CheckFromDate As Date
        Public Property CheckToDate As Date
        Public Property CheckOverPersonNo As String

        ''' <summary>A new statement number of kind lKind (CargoFeeConst.NewFlowChar): flow-number rule 18000 + lKind.</summary>
        Public Function FlowNo(ByVal lKind As Integer) As String
            Return m_objService.FL_GenerateFlowNo(18000 + lKind, "")
        End Function

        ''' <summary>Whether statement lCheckNoteID already holds accounts (SvcCheckNoteDetail lines).</summary>
        Public Function CheckItem(ByVal lCheckNoteID As Integer) As Boolean
            Return m_objService.DB_CmdTable("select 1 from SvcCheckNoteDetail where CheckNoteID = ? limit 1", lCheckNoteID).Rows.Count > 0
        End Function

        ''' <summary>Marks statement lCheckNoteID finished (lFlag 1) or open again (0), by the login user now; a
        ''' deleted statement is refused.</summary>
        Public Function ChangeFinishFlag(ByVal lCheckNoteID As Integer, ByVal lFlag As Integer) As Boolean
            If Not LoadFromDB(lCheckNoteID) Then Return False
            If DeleteFlag <> 0 Then ErrorMessage = "对账单已删除！" : Return False
            FinishFlag = lFlag
            LatestPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            LatestDate = Now
            Return SaveToDB()
        End Function

        ''' <summary>Sets the total of statement lCheckNoteID (ChkTotalAmount) from its accounts (SvcCheckNoteDetail):
        ''' those of the statement's side add, the others subtract; an account in another currency than the
        ''' statement's counts at its own rate. lOpenOnly 0 sums the accounts' amounts, 1 what is still open on them.</summary>
        Public Function RecalculateCheckNote(ByVal lCheckNoteID As Integer, ByVal lOpenOnly As Integer) As Boolean
            Try
                m_objService.DB_CmdTable("update SvcCheckNote set ChkTotalAmount = coalesce((select sum((coalesce(a.TotalFeeAmount, 0) - case when ? = 1 then coalesce(a.OverFeeAmount, 0) else 0 end)" &
                    " * case when coalesce(a.CurrencyType, 0) = coalesce(SvcCheckNote.ChkCurrType, 0) then 1 else coalesce(a.ExchangeRate, 1) end" &
                    " * case when coalesce(a.CreditDebitType, 0) = coalesce(SvcCheckNote.ChkCdtDbtType, 0) then 1 else -1 end)" &
                    " from SvcCheckNoteDetail d join SvcAccount a on a.AccountID = d.AccountID where d.CheckNoteID = SvcCheckNote.CheckNoteID), 0) where CheckNoteID = ?", lOpenOnly, lCheckNoteID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace

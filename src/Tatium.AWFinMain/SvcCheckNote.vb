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

        ''' <summary>A new statement number of kind lKind (CargoFeeConst.NewFlowChar): flow-number rule 18000 + lKind.</summary>
        Public Function FlowNo(ByVal lKind As Integer) As String
            Return m_objService.FL_GenerateFlowNo(18000 + lKind, "")
        End Function

        ''' <summary>Whether statement lCheckNoteID already holds accounts (SvcCheckNoteDetail lines).</summary>
        Public Function CheckItem(ByVal lCheckNoteID As Integer) As Boolean
            Return m_objService.DB_CmdTable("select 1 from SvcCheckNoteDetail where CheckNoteID = ? limit 1", lCheckNoteID).Rows.Count > 0
        End Function
    End Class
End Namespace

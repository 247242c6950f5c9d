Namespace Global.AWCRMBase
    ''' <summary>A customer agreement (contract) (table CRMAgreement, key CRMAgreementNo).</summary>
    Public Class CRMAgreement
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table CRMAgreement with CRMAgreementNo as its key column, so
            ' LoadFromDB below reads by agreement number.
            MyBase.New("CRMAgreement", "CRMAgreementNo")
        End Sub

        Public Property CRMAgreementNo As String
        Public Property CRMOriginalAgreementNo As String
        Public Property AgreementNameType As Integer
        Public Property AgreementTitle As String
        Public Property CRMAgreementType As Integer
        Public Property DeadlineDate As Date
        Public Property DeadlineEndDate As Date
        Public Property DelayDate As Date
        Public Property CRMAgreementName As String
        Public Property CRMBaseNo As String
        Public Property UnifiedsocialCode As String
        Public Property CRMProObjectNo As String
        Public Property Contactor As String
        Public Property Tel As String
        Public Property Mail As String
        Public Property Address As String
        Public Property Introductory As String
        Public Property PaymentMethod As Integer
        Public Property Rates As Integer
        Public Property AnticipatedProfit As String
        Public Property ApecialRequirements As String
        Public Property AgreementRange As Integer
        Public Property SessionNo As String
        Public Property SalesAffiliatedNo As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LastpersonNo As String
        Public Property LastDate As Date
        Public Property AgreementIndexNew As String
        Public Property AgreementIndex As String
        Public Property CustomerPersonNo As String
        Public Property CustomerContractNo As String
        Public Property ContractStates As Integer
        Public Property CompanyNo As String
        Public Property AgreementCategory As Integer
        Public Property CRMContractTemplate As Integer
        Public Property ValidFlag As Integer

        ''' <summary>Reads the agreement whose number is strCRMAgreementNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strCRMAgreementNo As String) As Boolean
            ' Hands the number to the base class's key lookup; the Boolean tells the caller
            ' whether the read succeeded.
            Return LoadFromDBKey(strCRMAgreementNo)
        End Function

        ''' <summary>
        ''' The number of a new agreement: "HT", the name type and the agreement type, the year and
        ''' month (yyMM), then the next four-digit count among this month's numbers of that prefix
        ''' ("HT1226120001").
        ''' </summary>
        Public Function makeQuotedPriceCode(ByVal lAgreementNameType As Integer, ByVal lCRMAgreementType As Integer) As String
            ' The integers are joined without padding: name type 1 and agreement type 2 in
            ' December 2026 give "HT1" & "2" & "2612" = "HT122612". A two-digit type makes the
            ' prefix longer.
            Dim strPrefix As String = "HT" & lAgreementNameType & lCRMAgreementType & Format(Now, "yyMM")
            ' A number counts only if it starts with the prefix and is exactly four characters
            ' longer, so numbers of other types, months or lengths are left out. Max compares
            ' text, which gives the highest count because the counter always has four digits.
            Dim oTable As DataTable = m_objService.DB_CmdTable("Select Max(CRMAgreementNo) From CRMAgreement Where substring(CRMAgreementNo,1,?)=? And length(CRMAgreementNo)=?",
                strPrefix.Length, strPrefix, strPrefix.Length + 4)
            ' The row-count check covers an empty result; a null maximum goes through SB_MyTrim,
            ' and the length test below treats an empty result as no number yet this month.
            Dim strMax As String = If(oTable.Rows.Count > 0, m_objService.SB_MyTrim(oTable.Rows(0)(0)), "")
            ' This is the first agreement of the month for this prefix, so its count starts at
            ' 0001, for example "HT1226120001".
            If strMax.Length = 0 Then Return strPrefix & "0001"
            ' Otherwise the next count comes from SB_AddStringCount, which adds a step of 1 to the
            ' highest number found.
            Return m_objService.SB_AddStringCount(strMax, 1)
        End Function
    End Class
End Namespace

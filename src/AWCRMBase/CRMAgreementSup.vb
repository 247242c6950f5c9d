Namespace Global.AWCRMBase
    ''' <summary>A supplementary clause of an agreement (table CRMAgreementSup, key AgreementSupID).</summary>
    Public Class CRMAgreementSup
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table CRMAgreementSup with the integer key AgreementSupID. The
            ' agreement it belongs to uses a string key instead.
            MyBase.New("CRMAgreementSup", "AgreementSupID")
        End Sub

        Public Property AgreementSupID As Integer
        ''' <summary>
        ''' Links the clause to its agreement through CRMAgreement's key.
        ''' </summary>
        Public Property CRMAgreementNo As String
        Public Property CRMAgreementSupCode As String
        Public Property CRMAgreementContent As String
        Public Property CRMAgreementOpNo As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
    End Class
End Namespace

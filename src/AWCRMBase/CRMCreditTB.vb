Namespace Global.AWCRMBase
    ''' <summary>
    ''' A customer's credit (table CRMCreditTB, key TaskID): its limit and deadline; an associated
    ''' row (AssociateFlag 1) shares the limit of the credit AssociateID names.
    ''' </summary>
    Public Class CRMCreditTB
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("CRMCreditTB", "TaskID")
        End Sub

        Public Property TaskID As Integer
        Public Property CRMCreditNo As String
        Public Property CRMBaseNo As String
        Public Property CreditLimit As Decimal
        Public Property CreditDeadline As Date
        Public Property ValidFlag As Integer
        Public Property AssociateFlag As Integer
        Public Property AssociateID As Integer
        Public Property CRMBaseCSFlag As Integer
        Public Property MakingPersonNo As String
        Public Property Makingdate As Date
        Public Property LastPersonNo As String
        Public Property LastDate As Date
        Public Property DeleteFlag As Integer
        Public Property LockFlag As Integer
        Public Property LockDate As Date
        Public Property LockPersonNo As String
        Public Property Remark As String
    End Class
End Namespace

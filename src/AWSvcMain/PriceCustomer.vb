Namespace Global.AWSvcMain
    ''' <summary>
    ''' A price offered to a customer (table PriceCustomer, key PriCustomerID) and where it stands
    ''' (PriCustomerType: 1 over the customer's credit, 2 passed, 4 sent back), as PriceCheck and
    ''' PriceBack set it.
    ''' </summary>
    Public Class PriceCustomer
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("PriceCustomer", "PriCustomerID")
        End Sub

        Public Property PriCustomerID As Integer
        Public Property CustomerNo As String
        Public Property PriCustomerType As Integer
    End Class
End Namespace

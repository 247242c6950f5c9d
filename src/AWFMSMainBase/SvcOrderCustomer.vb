Namespace Global.AWFMSMainBase
    ''' <summary>The customer part of a freight order or house bill (table SvcOrderCustomer, key OrderCustomerID): who it is and how to reach them.</summary>
    Public Class SvcOrderCustomer
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderCustomer", "OrderCustomerID")
        End Sub

        Public Property OrderCustomerID As Integer
        Public Property CustomerNo As String
        Public Property Contactor As String
        Public Property Tel As String
        Public Property Fax As String
        Public Property CustomerCode As String = ""
        Public Property SubCustomerNo As String = ""
        Public Property ContactorNo As String = ""
        Public Property FixCarrierNo As String = ""
        Public Property FixConsigneeNo As String = ""
        Public Property FixDocType As Integer
        Public Property FixDocIndex As Integer
        Public Property FixShippingDate As Date
        Public Property FixArriveDate As Date
        Public Property DebitCount As Decimal
        Public Property InvoHead As String = ""
        Public Property Address As String = ""
    End Class
End Namespace

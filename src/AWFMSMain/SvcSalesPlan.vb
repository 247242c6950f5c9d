Namespace Global.AWFMSMain
    ''' <summary>
    ''' The sales plan of a profit centre for a month (table SvcSalesPlan, key SalesPlanID): the
    ''' amount and margin planned, who made and last changed it, and whether it is valid.
    ''' </summary>
    Public Class SvcSalesPlan
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcSalesPlan", "SalesPlanID")
        End Sub

        Public Property SalesPlanID As Integer
        Public Property SalesPlanYear As Integer
        Public Property SalesPlanMonth As Integer
        Public Property SalesPlansessionNo As String
        Public Property SalesPlanAmount As Decimal
        Public Property SalesPlanMarginAcount As Decimal
        Public Property SalesPlanMakingPersonNo As String
        Public Property SalesPlanMakingDate As Date
        Public Property SalesPlanLastPersonNo As String
        Public Property SalesPlanLastDate As Date
        Public Property validflag As Integer
    End Class
End Namespace

Namespace Global.Tatium.AWWMSMain
    ''' <summary>An item of an order to take stock out (MMSOutPreMain); ReadyItemQty is how much of it is prepared.</summary>
    Public Class MMSOutPreItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MMSOutPreItem", "OutPreItemID")
        End Sub

        Public Property OutPreItemID As Integer
        Public Property OutPreMainID As Integer
        Public Property OutPreItemCargoNo As String = ""
        Public Property OutPreItemColor As String = ""
        Public Property OutPreItemPri As Decimal
        Public Property OutPreItemQty As Decimal
        Public Property OutPreItemAmount As Decimal
        Public Property OutPrePackageQty As Decimal
        Public Property OutPreQtyPerPackage As Decimal
        Public Property OutPreItemPkgPackge As String = ""
        Public Property OutPreItemNote As String = ""
        Public Property ReadyItemQty As Decimal

        ''' <summary>Saves the item; its order's quantity and amount become the totals of the order's items.</summary>
        Public Overrides Function SaveToDB() As Boolean
            If Not MyBase.SaveToDB() Then Return False
            Try
                m_objService.DB_CmdTable("Update MMSOutPreMain Set OutPreMainQuantity=(Select coalesce(sum(OutPreItemQty),0) From MMSOutPreItem Where OutPreMainID=?), " &
                    "OutPreMainAmount=(Select coalesce(sum(OutPreItemAmount),0) From MMSOutPreItem Where OutPreMainID=?) Where OutPreMainID=?", OutPreMainID, OutPreMainID, OutPreMainID)
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
            Return True
        End Function
    End Class
End Namespace

Namespace Global.Tatium.AWWMSMain
    ''' <summary>An item of a stock receipt (MMSInMain): a material received, its quantity, price and amount.</summary>
    Public Class MMSInItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MMSInItem", "InItemID")
        End Sub

        Public Property InItemID As Integer
        Public Property InMainID As Integer
        Public Property InItemCargoNo As String = ""
        Public Property InItemColor As String = ""
        Public Property InItemQty As Decimal
        Public Property InItemPri As Decimal
        Public Property InItemAmount As Decimal
        Public Property InItemOutQty As Decimal
        Public Property InPackageQty As Decimal
        Public Property InQtyPerPackage As Decimal
        Public Property InItemPkgPackge As String = ""
        Public Property InItemPackge As String = ""
        Public Property InItemOutPkgQty As Decimal
        Public Property InItemNote As String = ""

        ''' <summary>Saves the item; its receipt's quantity and amount become the totals of the receipt's items.</summary>
        Public Overrides Function SaveToDB() As Boolean
            ' The item is saved first, so its new or changed row is already counted when the
            ' receipt totals are summed.
            If Not MyBase.SaveToDB() Then Return False
            Try
                ' The three placeholders are all bound to InMainID, in order. Coalesce gives 0 for
                ' a receipt with no items. Items with quantities 3 and 5 and amounts 30 and 50
                ' give InMainQty 8 and InMainAmount 80.
                m_objService.DB_CmdTable("Update MMSInMain Set InMainQty=(Select coalesce(sum(InItemQty),0) From MMSInItem Where InMainID=?), " &
                    "InMainAmount=(Select coalesce(sum(InItemAmount),0) From MMSInItem Where InMainID=?) Where InMainID=?", InMainID, InMainID, InMainID)
            Catch ex As Exception
                ' When the totals update fails, the item row stays saved, and False with the
                ' exception's message reports it.
                ErrorMessage = ex.Message
                Return False
            End Try
            Return True
        End Function
    End Class
End Namespace

Namespace Global.Tatium.AWWMSMain
    ''' <summary>A goods line of an outbound pre-order (table WMSOutPreItem, key OutPreItemID; OutPreMainID is the order).</summary>
    Public Class WMSOutPreItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSOutPreItem", "OutPreItemID")
        End Sub

        Public Property OutPreItemID As Integer
        Public Property OutPreMainID As Integer
        Public Property OutPreItemCargoNo As String = ""
        Public Property OutPreItemMatch1No As String = ""
        Public Property OutPreItemStyleNo As String = ""
        Public Property OutPreItemCodeNo As String = ""
        Public Property ExpressID As Integer
        Public Property OrderBillID As Integer
        Public Property OutPreItemTye As Integer
        ''' <summary>
        ''' CheckTotal may overwrite OutPreItemQty with packages times pieces a package, and it is
        ''' the base of OutPreItemAmount.
        ''' </summary>
        Public Property OutPreItemQty As Decimal
        Public Property OutPreItemPri As Decimal
        Public Property OutPreItemAmount As Decimal
        Public Property OutPreItemCargoName As String = ""
        ''' <summary>
        ''' OutPreItemOutQty and the in-stock and ready quantities are plain Decimals that
        ''' CheckTotal does not touch.
        ''' </summary>
        Public Property OutPreItemOutQty As Decimal
        Public Property OutPrePackageQty As Decimal
        Public Property OutPreQtyPerPackage As Decimal
        Public Property InStockPkgQty As Decimal
        Public Property InStockItemQty As Decimal
        Public Property ReadyPkgQty As Decimal
        Public Property ReadyItemQty As Decimal
        Public Property OutPreItemColor As String = ""
        Public Property OutPreItemCode As String = ""
        Public Property OutPreItemHSCode As String = ""
        Public Property OutPreItemCargoModel As String = ""
        Public Property OutPreItemDesc As String = ""
        Public Property OutPreItemNote As String = ""
        Public Property PackageName As String = ""
        Public Property OutPreItemVolumn As Decimal
        Public Property OutPreItemTolVol As Decimal

        ''' <summary>Totals line lItemID: its pieces are packages times pieces a package where both are
        ''' given, and its amount is pieces times the unit price.</summary>
        Public Function CheckTotal(ByVal lItemID As Integer) As Boolean
            Try
                ' The package count and pieces a package must both be above 0 to replace the
                ' pieces. Otherwise, including when either is NULL, the stored count stays. For 4
                ' packages of 6 pieces, the line gets 24.
                m_objService.DB_CmdTable("Update WMSOutPreItem Set OutPreItemQty=Case When OutPrePackageQty>0 And OutPreQtyPerPackage>0 " &
                    "Then OutPrePackageQty*OutPreQtyPerPackage Else OutPreItemQty End Where OutPreItemID=?", lItemID)
                ' This runs after the first update, so it multiplies the pieces just written: 24
                ' pieces at 1.5 give 36. Both statements change the database row only, and this
                ' object's properties keep their old values until reloaded.
                m_objService.DB_CmdTable("Update WMSOutPreItem Set OutPreItemAmount=OutPreItemQty*OutPreItemPri Where OutPreItemID=?", lItemID)
            Catch ex As Exception
                ' The exception is not rethrown. Its message is kept in ErrorMessage, and the
                ' caller sees only False.
                ErrorMessage = ex.Message
                Return False
            End Try
            Return True
        End Function
    End Class
End Namespace

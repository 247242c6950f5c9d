Namespace Global.Tatium.AWWMSMain
    ''' <summary>A stock sale (table WMSOPOutSale, key OutSaleID): goods in a warehouse pass from one customer (CustomerFrom*) to another (CustomerTo*), each billed by its fee group; OPType 5.</summary>
    Public Class WMSOPOutSale
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSOPOutSale", "OutSaleID")
        End Sub

        Public Property OutSaleID As Integer
        Public Property OutSaleCode As String = ""
        ''' <summary>
        ''' OPType, OrderType and the pay types are plain Integers. The class neither sets OPType to
        ''' 5 nor checks it, so that is left to the caller.
        ''' </summary>
        Public Property OPType As Integer
        Public Property OrderType As Integer
        ''' <summary>
        ''' These link to the outbound pre-order and the issue by key, and each stays 0 until set.
        ''' </summary>
        Public Property OutPreMainID As Integer
        Public Property OutMainID As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property OutSaleDate As Date
        Public Property DepartmentNo As String = ""
        Public Property StoragePayType As Integer
        Public Property IsPayFlag As Integer
        ''' <summary>
        ''' The From and To sides mirror each other, but only the From side has a warehouse number.
        ''' </summary>
        Public Property CustomerFromNo As String = ""
        Public Property CustomerFromCode As String = ""
        Public Property WareHouseFromNo As String = ""
        Public Property FeeGrpFromNo As String = ""
        Public Property OutPayType As Integer
        Public Property CustomerToNo As String = ""
        Public Property CustomerToCode As String = ""
        ''' <summary>
        ''' IsInDateFlag sits on the To side next to its fee group and pay type, and is an Integer
        ''' with no checks.
        ''' </summary>
        Public Property IsInDateFlag As Integer
        Public Property FeeGrpToNo As String = ""
        Public Property InPayType As Integer
        ''' <summary>
        ''' CheckFlag has its own date and person fields, which setting the flag does not fill.
        ''' </summary>
        Public Property CheckFlag As Integer
        Public Property CheckDate As Date
        Public Property CheckPersonNo As String = ""
        Public Property OutSaleStatus As Integer
        Public Property OutSaleNote As String = ""
        Public Property OutSaleBarCode As String = ""
    End Class
End Namespace

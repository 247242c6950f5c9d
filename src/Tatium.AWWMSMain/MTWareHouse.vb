Namespace Global.Tatium.AWWMSMain
    ''' <summary>A warehouse (table MTWareHouse, key WareHouseNo); its locations are MTLocation rows whose FatherNo is its number.</summary>
    Public Class MTWareHouse
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' The key is the text warehouse number, which is also the FatherNo of its MTLocation
            ' rows.
            MyBase.New("MTWareHouse", "WareHouseNo")
        End Sub

        ''' <summary>
        ''' String properties start as empty strings, so a new warehouse has an empty number until
        ''' one is set.
        ''' </summary>
        Public Property WareHouseNo As String = ""
        Public Property WareHouseNameC As String = ""
        Public Property WareHouseNameE As String = ""
        Public Property RemberCode As String = ""
        Public Property ValidFlag As Integer
        Public Property DeleteFlag As Integer
        ''' <summary>
        ''' FatherNo defaults to an empty string, not Nothing.
        ''' </summary>
        Public Property FatherNo As String = ""
        Public Property StandarCode As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property DepartmentNo As String = ""
        Public Property SectionNo As String = ""
        Public Property Note As String = ""
        Public Property WSObjectNo As String = ""
        Public Property StandardQty As Decimal
        Public Property StandardArea As Decimal
        Public Property StandardVol As Decimal
        Public Property StandardWT As Decimal
        Public Property StandardPalletQty As Decimal
        Public Property StandardHei As Decimal
        ''' <summary>
        ''' The row, column and floor counts are Integers and are 0 on a new warehouse.
        ''' </summary>
        Public Property StandardRow As Integer
        Public Property StandardCol As Integer
        Public Property StandardFloor As Integer
        Public Property WareHouseType As Integer
        Public Property TotalArea As Decimal

        ''' <summary>Reads the warehouse whose number is strWareHouseNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strWareHouseNo As String) As Boolean
            ' The String overload goes through LoadFromDBKey because the key column is text,
            ' unlike the Integer IDs passed to LoadFromDB elsewhere.
            Return LoadFromDBKey(strWareHouseNo)
        End Function
    End Class
End Namespace

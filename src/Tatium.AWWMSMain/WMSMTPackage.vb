Namespace Global.Tatium.AWWMSMain
    ''' <summary>The package of a material (table WMSMTPackage, key WMSPackageID): its unit, counts, sizes and weights.</summary>
    Public Class WMSMTPackage
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSMTPackage", "WMSPackageID")
        End Sub

        ''' <summary>
        ''' Unlike the other business objects here, the String properties below have no initial
        ''' value. They are Nothing until set, and callers must allow for that.
        ''' </summary>
        Public Property WMSPackageID As Integer
        Public Property MaterialNo As String
        Public Property PackageStyle As String
        Public Property PackageNameC As String
        Public Property PackageNameE As String
        Public Property RemberCode As String
        Public Property ValidFlag As Integer
        Public Property Note As String
        Public Property StandarCode As String
        Public Property WholeFlag As Integer
        ''' <summary>
        ''' The counts, sizes, weights and price are Double, not Decimal as on the goods lines, so
        ''' copying them into those lines needs a conversion such as CDec.
        ''' </summary>
        Public Property MinCount As Double
        Public Property PalletCount As Double
        Public Property WTCount As Double
        Public Property WidCount As Double
        Public Property HeiCount As Double
        Public Property LenCount As Double
        Public Property PackageColor As String
        Public Property PickFlag As Integer
        Public Property UnitPrice As Double
        Public Property VOLCount As Double
        Public Property NetWTCount As Double
    End Class
End Namespace

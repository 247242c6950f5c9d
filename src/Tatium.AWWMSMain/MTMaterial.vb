Namespace Global.Tatium.AWWMSMain
    ''' <summary>
    ''' A material (table MTMaterial, key MaterialNo). Each material has one package (WMSMTPackage)
    ''' linked by WMSPackageID: saving a material that has none makes its package.
    ''' </summary>
    Public Class MTMaterial
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTMaterial", "MaterialNo")
        End Sub

        ''' <summary>
        ''' MaterialNo is the key and has no initial value, so it is Nothing until set; SaveToDB
        ''' checks for that.
        ''' </summary>
        Public Property MaterialNo As String
        Public Property MaterialNameC As String
        Public Property MaterialNameE As String
        Public Property RemberCode As String
        Public Property UnitType As Integer
        Public Property UnitPrice As Double
        Public Property StyleName As String
        Public Property ValidFlag As Integer
        Public Property Note As String
        Public Property StandarCode As String
        Public Property BuyerCode As String
        Public Property VendorCode As String
        Public Property TraderCode As String
        Public Property AlertMax As Double
        Public Property AlertMin As Double
        Public Property MaterialBarCode As String
        Public Property LableName As String
        Public Property MaterialType As Integer
        Public Property KeepDay As Double
        Public Property KeepTempliture As Double
        Public Property MixPackageType As Integer
        Public Property CustomerNo As String
        Public Property CargoCodeNo As String
        Public Property CargoStyleNo As String
        Public Property PCSPerPallet As Double
        Public Property PriceBuy As Double
        Public Property PriceSale As Double
        Public Property SubLevel As Integer
        Public Property OrderIndex As Integer
        Public Property TolWtType As Integer
        Public Property MixPkgFlag As Integer
        Public Property SeriBarCodeFlag As Integer
        Public Property CustomType As Integer
        Public Property MatLocationNo As String
        Public Property BUName As String
        Public Property SBUName As String
        Public Property SectionNo As String
        Public Property Density As Double
        Public Property CASCode As String
        Public Property BizType As Integer
        Public Property RiskManagement As Integer
        Public Property TranceCondition As String
        Public Property DangerDocIndex As Integer
        Public Property UNCode As String
        Public Property MatHSCode As String
        Public Property MatCountryNo As String
        Public Property AlertPickMax As Double
        Public Property AlertPickMin As Double
        Public Property FatherNo As String
        Public Property CargoDesc As String
        ''' <summary>
        ''' A value of 0 or less means the material has no package yet, and SaveToDB then makes one.
        ''' </summary>
        Public Property WMSPackageID As Integer

        ''' <summary>Reads the material whose number is strMaterialNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strMaterialNo As String) As Boolean
            ' The String overload reads by the text key through LoadFromDBKey, beside the base
            ' LoadFromDB that other classes here call with Integer IDs.
            Return LoadFromDBKey(strMaterialNo)
        End Function

        ''' <summary>Writes the material; one without a package gets a new package of its own number first.</summary>
        Public Overrides Function SaveToDB() As Boolean
            ' Appending "" makes a Nothing number count as blank. A blank or all-space number gets
            ' no package and goes straight to the base save; so does a material already linked to
            ' a package.
            If WMSPackageID <= 0 AndAlso Trim(MaterialNo & "").Length > 0 Then
                Dim oPackage As New WMSMTPackage
                ' The package uses the same service as the material, so both writes go through one
                ' connection object.
                oPackage.SetService(m_objService)
                oPackage.MaterialNo = MaterialNo
                ' The new package takes the material's number and validity flag.
                oPackage.ValidFlag = ValidFlag
                ' If the package cannot be saved, the material is not written either, and the
                ' package's error message becomes the material's.
                If Not oPackage.SaveToDB() Then
                    ErrorMessage = oPackage.ErrorMessage
                    Return False
                End If
                ' The package's ID, read after its save, links the material to it. Later saves of
                ' this material skip the package step because the ID is then above 0.
                WMSPackageID = oPackage.WMSPackageID
            End If
            ' The base save runs last, so the row it writes already carries the new package ID.
            Return MyBase.SaveToDB()
        End Function
    End Class
End Namespace

Namespace Global.Tatium.AWWMSMain
    ''' <summary>A processing bill of materials of a warehouse (table WMSMTProcess, key WMSProcessID); its lines are WMSMTPrcDetail.</summary>
    Public Class WMSMTProcess
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSMTProcess", "WMSProcessID")
        End Sub

        Public Property WMSProcessID As Integer
        Public Property BomCode As String = ""
        Public Property RemberCode As String = ""
        ''' <summary>
        ''' ValidFlag and ProcessType are Integers with no checks in this class.
        ''' </summary>
        Public Property ValidFlag As Integer
        Public Property BomNameC As String = ""
        Public Property ProcessType As Integer
        Public Property BomNameE As String = ""
        ''' <summary>
        ''' PackageID is held as text, as SubPackageID is on the detail lines, rather than as a
        ''' number.
        ''' </summary>
        Public Property PackageID As String = ""
        Public Property CargoNo As String = ""
        Public Property CargoQty As Decimal
        Public Property CustomerNo As String = ""
        ''' <summary>
        ''' MakingDate reads Date.MinValue until set.
        ''' </summary>
        Public Property MakingDate As Date
        Public Property WareHouseNo As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property ProcessNote As String = ""
    End Class
End Namespace

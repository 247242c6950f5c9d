Namespace Global.AWSvcMain
    ''' <summary>A pallet (table MTPallet, key PalletNo).</summary>
    Public Class MTPallet
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Table MTPallet, key column PalletNo; the key is a string, read by the LoadFromDB
            ' overload below.
            MyBase.New("MTPallet", "PalletNo")
        End Sub

        ''' <summary>
        ''' String properties start as "" rather than Nothing, so a new pallet can be concatenated
        ''' or compared before any load; numeric ones start at 0.
        ''' </summary>
        Public Property PalletNo As String = ""
        Public Property PalletNameC As String = ""
        Public Property PalletNameE As String = ""
        Public Property RemberCode As String = ""
        Public Property ValidFlag As Integer
        Public Property DeleteFlag As Integer
        Public Property Note As String = ""
        Public Property StandarCode As String = ""
        Public Property PltStatus As Integer
        Public Property PltType As Integer
        Public Property PltLength As Decimal
        Public Property PltWidth As Decimal
        Public Property PltWeight As Decimal
        Public Property RF1Code As String = ""
        Public Property RF2Code As String = ""
        Public Property RF3Code As String = ""
        Public Property RF4Code As String = ""
        Public Property ContainerTypeNo As String = ""

        ''' <summary>Reads the pallet whose number is strPalletNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strPalletNo As String) As Boolean
            ' Hands strPalletNo unchanged, with no trim or empty check, to the base LoadFromDBKey
            ' and returns its Boolean.
            Return LoadFromDBKey(strPalletNo)
        End Function
    End Class
End Namespace

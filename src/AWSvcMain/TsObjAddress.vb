Namespace Global.AWSvcMain
    ''' <summary>An address of a business object (table TsObjAddress, key ObjAddressID): where to deliver, and its contact.</summary>
    Public Class TsObjAddress
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The base constructor ties the class to table TsObjAddress with key field ObjAddressID;
        ''' the object stays new until it is loaded or saved.
        ''' </summary>
        Public Sub New()
            MyBase.New("TsObjAddress", "ObjAddressID")
        End Sub

        ''' <summary>
        ''' An ObjAddressID of 0 on a new object makes the save insert the row and take the key the
        ''' database gives.
        ''' </summary>
        Public Property ObjAddressID As Integer
        Public Property ObjectNo As String
        Public Property DeliverAddress As String
        Public Property AddressType As Integer
        Public Property ValidFlag As Integer
        Public Property AddressTel As String
        Public Property AddressMobile As String
        Public Property AddressName As String
        Public Property AddressContact As String
        Public Property CityNo As String
        Public Property ProvinceNo As String
        Public Property AreaNo As String
        Public Property RemberCode As String
        Public Property AddressDesc As String
        Public Property MakingPersonNo As String
        ''' <summary>
        ''' The base save does not fill MakingDate. Left at Date.MinValue, it is stored as NULL.
        ''' </summary>
        Public Property MakingDate As Date
        Public Property OtherNote As String
        Public Property ShareType As Integer
    End Class
End Namespace

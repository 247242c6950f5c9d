Namespace Global.AWSvcMain
    ''' <summary>A container or car type (table MTContainerType, key ContainerTypeNo); ConInnerType 1 a car type, 2 a work bin.</summary>
    Public Class MTContainerType
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table MTContainerType with ContainerTypeNo as its key field.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTContainerType", "ContainerTypeNo")
        End Sub

        ''' <summary>
        ''' The String properties start as "", so a new object never holds Nothing in them.
        ''' </summary>
        Public Property ContainerTypeNo As String = ""
        Public Property RemberCode As String = ""
        Public Property ValidFlag As Integer
        Public Property ContainerTypeNameC As String = ""
        Public Property StandarCode As String = ""
        Public Property ConCapacity As Decimal
        Public Property ConMaxWT As Decimal
        Public Property ConWeight As Decimal
        ''' <summary>
        ''' The inner dimensions are Decimal, while the outer ones (OuterLen, OuterWid, OuterHei)
        ''' are Strings and are not computed from them.
        ''' </summary>
        Public Property ConLength As Decimal
        Public Property ConWidth As Decimal
        Public Property ConHeight As Decimal
        Public Property OuterLen As String = ""
        Public Property OuterWid As String = ""
        Public Property OuterHei As String = ""
        Public Property Note As String = ""
        ''' <summary>
        ''' ConInnerType is an Integer that is 1 for a car type and 2 for a work bin; other values
        ''' are left undefined here.
        ''' </summary>
        Public Property ConInnerType As Integer
        Public Property FatherNo As String = ""

        ''' <summary>Reads the type whose number is strContainerTypeNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strContainerTypeNo As String) As Boolean
            ' Overloads adds this String-key form beside the base class's LoadFromDB. It returns
            ' whatever LoadFromDBKey reports for the given number.
            Return LoadFromDBKey(strContainerTypeNo)
        End Function
    End Class
End Namespace

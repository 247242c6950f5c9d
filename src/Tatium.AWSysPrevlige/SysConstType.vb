Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A constant type (table SysConstType): the group that SysConst rows belong to.</summary>
    Public Class SysConstType
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes table SysConstType and key column ConstTypeID to SysBusinessObject; a SysConst
        ''' row's ConstTypeID holds this same key.
        ''' </summary>
        Public Sub New()
            MyBase.New("SysConstType", "ConstTypeID")
        End Sub

        Public Property ConstTypeID As Integer
        Public Property ConstTypeName As String
        Public Property ListIdx As Integer
        Public Property ConvertIdx As Integer
        Public Property AppType As Integer
        Public Property SystemType As Integer
        ''' <summary>
        ''' TableName and FieldName have no initialiser, so on a new object they are Nothing, not
        ''' empty, until set.
        ''' </summary>
        Public Property TableName As String
        Public Property FieldName As String
        Public Property ConstNote As String
    End Class
End Namespace

Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A condition of a data right: item, operator, value and its place among the others.</summary>
    Public Class SysPreviligeDetail
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes table SysPreviligeDetail and key column PrvDetailID to SysBusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New("SysPreviligeDetail", "PrvDetailID")
        End Sub

        Public Property PrvDetailID As Integer
        Public Property PrvItemIndex As Integer
        Public Property OperatorType As Integer
        Public Property ValueType As Integer
        ''' <summary>
        ''' MyValue is the only string property and starts empty, so it is not Nothing on a new
        ''' object unless Nothing is assigned.
        ''' </summary>
        Public Property MyValue As String = ""
        Public Property RelationType As Integer
        Public Property DBFieldIndex As Integer
        Public Property FormListIndex As Integer
        Public Property OrderIdx As Integer
        ''' <summary>
        ''' BracketLeft and BracketRight are plain integers; nothing here checks that they balance
        ''' across a right's conditions.
        ''' </summary>
        Public Property BracketLeft As Integer
        Public Property BracketRight As Integer
    End Class
End Namespace

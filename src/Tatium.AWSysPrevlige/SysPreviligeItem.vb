Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A data-right query item: the table field a right limits and its default condition.</summary>
    Public Class SysPreviligeItem
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes table SysPreviligeItem and key column PrvItemIndex to SysBusinessObject;
        ''' SysPreviligeDetail carries a PrvItemIndex too.
        ''' </summary>
        Public Sub New()
            MyBase.New("SysPreviligeItem", "PrvItemIndex")
        End Sub

        Public Property PrvItemIndex As Integer
        ''' <summary>
        ''' All five string properties start empty, so none is Nothing on a new item; DefSQL, like
        ''' the others, is only held here, not run.
        ''' </summary>
        Public Property Description As String = ""
        Public Property DBFieldIndex As Integer
        Public Property FormListIndex As Integer
        Public Property ValidFlag As Integer
        Public Property PrvTableName As String = ""
        Public Property PrvFieldName As String = ""
        Public Property PrvFieldType As Integer
        Public Property DefOperator As Integer
        Public Property DefValue As String = ""
        Public Property DefSQL As String = ""
    End Class
End Namespace

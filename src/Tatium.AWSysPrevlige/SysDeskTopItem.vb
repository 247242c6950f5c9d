Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>An item that can be placed on a user's desktop (table SysDeskTopItem).</summary>
    Public Class SysDeskTopItem
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes table SysDeskTopItem and key column DeskTopItemID to SysBusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New("SysDeskTopItem", "DeskTopItemID")
        End Sub

        Public Property DeskTopItemID As Integer
        Public Property ItemName As String
        Public Property ItemDesc As String
        Public Property ItemURL As String
        Public Property ItemCapIndex As Integer
        ''' <summary>
        ''' DefHeight and DefWidth are plain integers: a new item has 0 for both until set, and this
        ''' class applies no lower bound.
        ''' </summary>
        Public Property DefHeight As Integer
        Public Property DefWidth As Integer
        Public Property OrderIndex As Integer
        Public Property PreLevel As Integer
        ''' <summary>
        ''' DefPrvSQL is only held as text; nothing in this class reads it.
        ''' </summary>
        Public Property DefPrvSQL As String
        Public Property ValidFlag As Integer
    End Class
End Namespace

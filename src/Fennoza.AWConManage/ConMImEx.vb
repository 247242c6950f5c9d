Namespace Global.Fennoza.AWConManage
    ''' <summary>The order a managed container goes out for or comes in with (table ConMImEx, key ConMImExID; ConImExType 2 export, 1 import).</summary>
    Public Class ConMImEx
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("ConMImEx", "ConMImExID")
        End Sub

        Public Property ConMImExID As Integer
        Public Property ConMConID As Integer
        Public Property OrderBillID As Integer
        Public Property OrderCustomerID As Integer
        Public Property OrderPortID As Integer
        Public Property OrderDisVslvoyageID As Integer
        Public Property OrderQuantityID As Integer
        Public Property OrderBillCode As String
        Public Property ConImExType As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property MakingTime As String
    End Class
End Namespace

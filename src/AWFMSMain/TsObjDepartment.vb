Namespace Global.AWFMSMain
    ''' <summary>A department a business object belongs to, with its accounting codes (table TsObjDepartment, key ObjDepartmentID).</summary>
    Public Class TsObjDepartment
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TsObjDepartment", "ObjDepartmentID")
        End Sub

        Public Property ObjDepartmentID As Integer
        Public Property ObjectNo As String
        Public Property DepartmentNo As String
        Public Property APU8Code As String
        Public Property ARU8Code As String
        Public Property T3CostItemCode As String
        Public Property T3InItiemCode As String
    End Class
End Namespace

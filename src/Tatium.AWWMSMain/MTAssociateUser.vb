Namespace Global.Tatium.AWWMSMain
    ''' <summary>An employee linked to a business object's WeChat accounts (table MTAssociateUser, key AssociateUserID).</summary>
    Public Class MTAssociateUser
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTAssociateUser", "AssociateUserID")
        End Sub

        Public Property AssociateUserID As Integer
        Public Property ObectNo As String
        Public Property EmployeeNo As String
        Public Property WXPublicOpenID As String
        Public Property WXProgramOpenID As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LastPersonNo As String
        Public Property LastDate As Date

        ''' <summary>Empties the object for a new record; bKeepKey keeps AssociateUserID.</summary>
        Public Sub ClearData(ByVal bKeepKey As Boolean)
            If Not bKeepKey Then AssociateUserID = 0
            ObectNo = "" : EmployeeNo = "" : WXPublicOpenID = "" : WXProgramOpenID = ""
            MakingPersonNo = "" : MakingDate = Date.MinValue : LastPersonNo = "" : LastDate = Date.MinValue
            ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew
        End Sub
    End Class
End Namespace

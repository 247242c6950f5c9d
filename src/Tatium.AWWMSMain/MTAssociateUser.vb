Namespace Global.Tatium.AWWMSMain
    ''' <summary>An employee linked to a business object's WeChat accounts (table MTAssociateUser, key AssociateUserID).</summary>
    Public Class MTAssociateUser
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTAssociateUser", "AssociateUserID")
        End Sub

        ''' <summary>
        ''' This is the key column named in the constructor; as an Integer it is 0 on a new object.
        ''' </summary>
        Public Property AssociateUserID As Integer
        ''' <summary>
        ''' Unlike most classes here, these strings have no initial value, so they are Nothing until
        ''' loaded or set.
        ''' </summary>
        Public Property ObectNo As String
        Public Property EmployeeNo As String
        Public Property WXPublicOpenID As String
        Public Property WXProgramOpenID As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LastPersonNo As String
        Public Property LastDate As Date

    End Class
End Namespace

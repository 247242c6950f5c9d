Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A WeChat official account of a customer (table WXMTCustomer, key WXCustomerID): its app keys and mail box.</summary>
    Public Class WXMTCustomer
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The base object is given the table name and WXCustomerID as the row's key column.
        ''' </summary>
        Public Sub New()
            MyBase.New("WXMTCustomer", "WXCustomerID")
        End Sub

        Public Property WXCustomerID As Integer
        ''' <summary>
        ''' The string fields start as "" rather than Nothing, so a fresh record holds empty text
        ''' until it is set.
        ''' </summary>
        Public Property CustomerNo As String = ""
        Public Property CustomerType As Integer
        Public Property CustomerName As String = ""
        ''' <summary>
        ''' ValidFlag is the only field with a non-zero start, so a new account is valid (1) until
        ''' that is changed.
        ''' </summary>
        Public Property ValidFlag As Integer = 1
        Public Property AppID As String = ""
        Public Property AppSecret As String = ""
        Public Property AppToken As String = ""
        Public Property AppEncodingAESKey As String = ""
        Public Property AppURL As String = ""
        Public Property AppWeiXinID As String = ""
        Public Property AppNote As String = ""
        Public Property DataURL As String = ""
        Public Property EmailSvr As String = ""
        Public Property EmailUID As String = ""
        Public Property EmailPWD As String = ""
    End Class
End Namespace

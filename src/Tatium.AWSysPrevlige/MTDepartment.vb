Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A department of the company (table MTDepartment, key DepartmentNo); SubLevel 1 departments hold level 2 ones.</summary>
    Public Class MTDepartment
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes table MTDepartment and key column DepartmentNo to SysBusinessObject, so the key
        ''' here is a string, not a number.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTDepartment", "DepartmentNo")
        End Sub

        Public Property DepartmentNo As String
        Public Property DepartmentNameC As String
        Public Property DepartmentNameE As String
        Public Property RemberCode As String
        Public Property StandarCode As String
        ''' <summary>
        ''' FatherNo and SubLevel are plain values: this class sets no rule between them, so a level
        ''' 2 department's FatherNo is whatever the caller stores.
        ''' </summary>
        Public Property FatherNo As String
        Public Property SubLevel As Integer
        Public Property CompanyNo As String
        Public Property LocatePortNo As String
        Public Property BaseCurrType As Integer
        Public Property USDBankName As String
        Public Property USDBankCode As String
        Public Property RMBBankName As String
        Public Property RMBBankCode As String
        Public Property Note As String
        Public Property ValidFlag As Integer

        ''' <summary>Reads the department whose number is strDepartmentNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strDepartmentNo As String) As Boolean
            ' Hands the number straight to LoadFromDBKey and returns its result; Overloads keeps
            ' the base class's other LoadFromDB forms callable beside this one.
            Return LoadFromDBKey(strDepartmentNo)
        End Function
    End Class
End Namespace

Namespace Global.AWFMSMain
    ''' <summary>An employee of the DSV team list (table MTDSVEmployee, key DSVEmployeeID).</summary>
    Public Class MTDSVEmployee
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table MTDSVEmployee with the integer key DSVEmployeeID. The
            ' class adds no loading or numbering of its own.
            MyBase.New("MTDSVEmployee", "DSVEmployeeID")
        End Sub

        Public Property DSVEmployeeID As Integer
        Public Property RemberCode As String
        Public Property EmployeeNameC As String
        Public Property EmployeeNameE As String
        Public Property Team As String
        ''' <summary>
        ''' A department number, stored as text like SectionNo.
        ''' </summary>
        Public Property Departmentno As String
        Public Property SectionNo As String
        Public Property TEL As String
        Public Property Email As String
        ''' <summary>
        ''' An integer flag like the ValidFlag on the CRM classes; no code here reads it.
        ''' </summary>
        Public Property ValidFlag As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
    End Class
End Namespace

Namespace Global.AWCRMBase
    ''' <summary>A contact person of a CRM customer or project (table CRMContact, key CRMContactNo).</summary>
    Public Class CRMContact
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>SysFlowNo rule that numbers new contacts.</summary>
        Public Const FlowNoCRMContact As Integer = 1402

        Public Sub New()
            MyBase.New("CRMContact", "CRMContactNo")
        End Sub

        Public Property CRMContactNo As String
        Public Property ContactsNameC As String
        Public Property ContactsNameE As String
        Public Property Tel As String
        Public Property Mobile As String
        Public Property Email As String
        Public Property DepartmentNo As String
        Public Property Position As String
        Public Property Sex As Integer
        Public Property Brithday As Date
        Public Property BusinessType As String
        Public Property PostalCode As Integer
        Public Property FamilyAddress As String
        Public Property SalesContactsNote As String
        Public Property CRMBaseNo As String
        Public Property CRMProObjectNo As String
        Public Property ValidFlag As Integer

        ''' <summary>Reads the contact whose number is strCRMContactNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strCRMContactNo As String) As Boolean
            Return LoadFromDBKey(strCRMContactNo)
        End Function

        ''' <summary>The number of a new contact: the next number of flow rule 1402.</summary>
        Public Function makeCRMContactNo() As String
            Return m_objService.FL_GenerateFlowNo(FlowNoCRMContact, "")
        End Function
    End Class
End Namespace

Namespace Global.AWCRMBase
    ''' <summary>A follow-up task of a CRM project (table CRMTask, key CRMTaskNo).</summary>
    Public Class CRMTask
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("CRMTask", "CRMTaskNo")
        End Sub

        Public Property CRMTaskNo As String
        Public Property CRMTaskNameC As String
        Public Property CRMTaskNameE As String
        Public Property RemberCode As String
        Public Property TaskFunctionaryNo As String
        Public Property TaskContent As String
        Public Property TaskCondition As Integer
        Public Property TaskBeginDate As Date
        Public Property TaskoverDate As Date
        Public Property CRMProObjectNo As String
        Public Property MakingPersonNo As String
        Public Property Makingdate As Date
        Public Property LastpersonNo As String
        Public Property LastDate As Date

        ''' <summary>Reads the task whose number is strCRMTaskNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strCRMTaskNo As String) As Boolean
            Return LoadFromDBKey(strCRMTaskNo)
        End Function

        ''' <summary>Saves the task; a new task without a number takes the next free one (0001, 0002 ...).</summary>
        Public Overrides Function SaveToDB() As Boolean
            If ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew AndAlso (CRMTaskNo & "").Trim().Length = 0 Then CRMTaskNo = m_objService.SB_GetNextIndex("CRMTask", "CRMTaskNo", "", "0001")
            Return MyBase.SaveToDB()
        End Function
    End Class
End Namespace

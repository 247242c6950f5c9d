Namespace Global.AWCRMBase
    ''' <summary>A visit to a CRM customer (table CRMVisit, key VisitID).</summary>
    Public Class CRMVisit
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table CRMVisit with the integer key VisitID. VisitCode is a
            ' separate code.
            MyBase.New("CRMVisit", "VisitID")
        End Sub

        Public Property VisitID As Integer
        Public Property VisitCode As String
        Public Property VisitTime As Date
        Public Property VisitType As Integer
        Public Property VisitStatus As Integer
        ''' <summary>
        ''' The visited customer's number. The next field holds a copy of its CRMBaseNameC, and
        ''' nothing here refreshes that copy.
        ''' </summary>
        Public Property CRMBaseNo As String
        Public Property CRMBaseNameC As String
        Public Property CRMProObjectNo As String
        ''' <summary>
        ''' The visit's task, identified by a CRMTask number, alongside the project number above.
        ''' </summary>
        Public Property CRMTaskNo As String
        Public Property ContentWay As Integer
        Public Property VisitPersonT As String
        Public Property VisitStartDate As Date
        Public Property VisitEndDate As Date
        Public Property VisitPlaces As String
        Public Property Entourage As String
        Public Property VisitContent As String
        Public Property VisitResult As String
        Public Property PurposeReasonOfVisit As String
        Public Property ManagerDiscass As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LastpersonNo As String
        Public Property LastDate As Date

        ''' <summary>SysFlowNo rule that numbers new visits.</summary>
        Public Const FlowNoCRMVisit As Integer = 9902

        ''' <summary>The code of a new visit: the next number of flow rule 9902.</summary>
        Public Function makeVisitcode() As String
            ' The empty caller text puts every visit in one sequence of rule 9902. The code is
            ' stored in VisitCode, not in the key VisitID.
            Return m_objService.FL_GenerateFlowNo(FlowNoCRMVisit, "")
        End Function
    End Class
End Namespace

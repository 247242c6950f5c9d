Namespace Global.Fennoza.AWTruckMain
    ''' <summary>An accident or complaint on a truck order or car bill (table TrkAccident, key TrkAccidentID).</summary>
    Public Class TrkAccident
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Hands the base class the table name and key column; the other members of this class use
        ''' no other table.
        ''' </summary>
        Public Sub New()
            MyBase.New("TrkAccident", "TrkAccidentID")
        End Sub

        Public Property TrkAccidentID As Integer
        Public Property OrderBillID As Integer
        Public Property TrkCarBillID As Integer
        ''' <summary>
        ''' String fields start as empty strings rather than Nothing, and the Date and numeric
        ''' fields start at their type defaults (Date.MinValue, 0) until a load or caller sets them.
        ''' </summary>
        Public Property AcdEventNo As String = ""
        Public Property AcdDescription As String = ""
        Public Property AcdHappenDate As Date
        Public Property AcdLevel As Integer
        Public Property AcdInnerType As Integer
        Public Property AcdStatusType As Integer
        Public Property AcdGenerateType As Integer
        Public Property VehicleNo As String = ""
        Public Property AcdMakAddress As String = ""
        Public Property AcdToPerson1 As String = ""
        Public Property AcdToCompany1 As String = ""
        Public Property AcdToPerson2 As String = ""
        Public Property AcdToCompany2 As String = ""
        ''' <summary>
        ''' AcdOverPersonNo and AcdOverDate are the close fields; MakeCloseAccident is the member
        ''' here that sets them.
        ''' </summary>
        Public Property AcdOverPersonNo As String = ""
        Public Property AcdOverDate As Date
        Public Property AcdAnalysis As String = ""
        Public Property AcdNote As String = ""
        Public Property AcdAdvise As String = ""
        Public Property AcdComplaint As String = ""
        Public Property AcdCmpSource As String = ""
        Public Property AcdFlowCode As String = ""
        Public Property AcdSpecialNote As String = ""
        Public Property AcdMstCode As String = ""
        Public Property AcdSubCode As String = ""
        Public Property AcdResult As String = ""
        Public Property Deduction As Decimal
        Public Property AcdIssuePsnNo As String = ""
        Public Property AcdIssueDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property AcdDispatchDate As Date
        Public Property AcdDispatchPersonNo As String = ""
        Public Property AcdPurchaseDate As Date
        Public Property AcdPurchasePersonNo As String = ""
        Public Property AcdQCDate As Date
        Public Property AcdQCPresonNo As String = ""
        Public Property AcdGeneralManagerDate As Date
        Public Property AcdGeneralManagerPresonNo As String = ""

        ''' <summary>AcdStatusType of a closed accident (the handling steps before it are 0..25).</summary>
        Public Const AcdStatusClosed As Integer = 30

        ''' <summary>
        ''' Closes accident lTrkAccidentID: status closed, closed now by the login. False (and
        ''' ErrorMessage) when it is not found or already closed.
        ''' </summary>
        Public Function MakeCloseAccident(ByVal lTrkAccidentID As Integer) As Boolean
            ' Loading replaces this instance's property values with the stored row, so any unsaved
            ' edits made to the object before this call are lost; on failure it returns False
            ' without setting ErrorMessage here.
            If Not LoadFromDB(lTrkAccidentID) Then Return False
            ' The check runs on the freshly loaded status, so a second close fails instead of
            ' overwriting the first close date and person.
            If AcdStatusType = AcdStatusClosed Then
                ErrorMessage = "异常已结案！"
                Return False
            End If
            ' All three close fields are set in memory before the single save; if SaveToDB fails,
            ' this object already reads as closed while the stored row does not.
            AcdStatusType = AcdStatusClosed
            AcdOverDate = Now
            ' The closer is the employee number from the login's parameters (SysParaID_Emp), not a
            ' caller argument.
            AcdOverPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            ' Every other field is saved exactly as it was loaded, so the save changes only the
            ' status and the two close fields.
            Return SaveToDB()
        End Function
    End Class
End Namespace

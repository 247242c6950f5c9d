Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>The log of EDI calls made and received (SysEDIOpMain): each call's type, outcome, keys, data and answer.</summary>
    Public Class SysEDIOpMain
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysEDIOpMain", "EDIOpMainID")
        End Sub

        Public Property EDIOpMainID As Integer
        Public Property EDIOpTypeIdx As Integer
        Public Property InFlag As Integer
        Public Property ResultFlag As Integer
        Public Property ResultMessage As String = ""
        Public Property MainID As Integer
        Public Property SubID As Integer
        Public Property MainKey As String = ""
        Public Property DataContent As String = ""
        Public Property ResultData As String = ""
        Public Property Note As String = ""
        Public Property ExecCount As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""

        ''' <summary>
        ''' Logs one EDI call as a new row: its operation type, whether it came in (bIn), its outcome
        ''' (lResultFlag, 0 = failed, and strMessage), the ids and key it concerns, the data, the answer,
        ''' a note and how often it was run.
        ''' </summary>
        Public Function MakeEDIResult(ByVal lOpTypeIdx As Integer, ByVal bIn As Boolean, ByVal lResultFlag As Integer, ByVal strMessage As String,
                                      ByVal lMainID As Integer, ByVal lSubID As Integer, ByVal strMainKey As String, ByVal strData As String,
                                      ByVal strResultData As String, ByVal strNote As String, ByVal lExecCount As Integer) As Boolean
            EDIOpMainID = 0
            ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew
            EDIOpTypeIdx = lOpTypeIdx : InFlag = If(bIn, 1, 0) : ResultFlag = lResultFlag : ResultMessage = strMessage & ""
            MainID = lMainID : SubID = lSubID : MainKey = strMainKey & "" : DataContent = strData & ""
            ResultData = strResultData & "" : Note = strNote & "" : ExecCount = lExecCount
            MakingDate = Now : MakingPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            Return SaveToDB()
        End Function
    End Class
End Namespace

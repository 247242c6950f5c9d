Namespace Global.AWSvcMain
    ''' <summary>
    ''' The operation record of a freight order (table SvcOrderOperate, key OrderOperateID; SvcOrderBill.OrderOperateID
    ''' points at it): for each handheld step n (11 to 14) when it was done, its note, whether it is done (1) and by whom,
    ''' in the columns Op{n}Date, Op{n}Note, Op{n}Flag, Op{n}PersonNo, read and set through OpDate(n) ... OpPersonNo(n).
    ''' </summary>
    Public Class SvcOrderOperate
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderOperate", "OrderOperateID")
        End Sub

        Public Property OrderOperateID As Integer
        Public Property Op11Date As Date
        Public Property Op11Note As String
        Public Property Op11Flag As Integer
        Public Property Op11PersonNo As String
        Public Property Op12Date As Date
        Public Property Op12Note As String
        Public Property Op12Flag As Integer
        Public Property Op12PersonNo As String
        Public Property Op13Date As Date
        Public Property Op13Note As String
        Public Property Op13Flag As Integer
        Public Property Op13PersonNo As String
        Public Property Op14Date As Date
        Public Property Op14Note As String
        Public Property Op14Flag As Integer
        Public Property Op14PersonNo As String

        Private Function StepValue(ByVal n As Integer, ByVal strField As String) As Object
            Return CallByName(Me, "Op" & n & strField, CallType.Get)
        End Function

        Private Sub SetStepValue(ByVal n As Integer, ByVal strField As String, ByVal oValue As Object)
            CallByName(Me, "Op" & n & strField, CallType.Let, oValue)
        End Sub

        Public Property OpDate(ByVal n As Integer) As Date
            Get
                Return CDate(StepValue(n, "Date"))
            End Get
            Set(ByVal value As Date)
                SetStepValue(n, "Date", value)
            End Set
        End Property

        Public Property OpNote(ByVal n As Integer) As String
            Get
                Return CStr(StepValue(n, "Note"))
            End Get
            Set(ByVal value As String)
                SetStepValue(n, "Note", value)
            End Set
        End Property

        Public Property OpFlag(ByVal n As Integer) As Integer
            Get
                Return CInt(StepValue(n, "Flag"))
            End Get
            Set(ByVal value As Integer)
                SetStepValue(n, "Flag", value)
            End Set
        End Property

        Public Property OpPersonNo(ByVal n As Integer) As String
            Get
                Return CStr(StepValue(n, "PersonNo"))
            End Get
            Set(ByVal value As String)
                SetStepValue(n, "PersonNo", value)
            End Set
        End Property

        ''' <summary>
        ''' Saves the record: as record lOrderOperateID when that is above 0 (else under its own key), and, when
        ''' lOrderBillID is above 0, as the operation record of that order.
        ''' </summary>
        Public Overloads Function SaveToDB(ByVal lOrderBillID As Integer, ByVal lOrderOperateID As Integer) As Boolean
            If lOrderOperateID > 0 Then OrderOperateID = lOrderOperateID
            If Not SaveToDB() Then Return False
            If lOrderBillID > 0 Then
                Dim oOrder As New SvcOrderBill
                oOrder.SetService(m_objService)
                If Not oOrder.LoadFromDB(lOrderBillID) Then ErrorMessage = oOrder.ErrorMessage : Return False
                oOrder.OrderOperateID = OrderOperateID
                If Not oOrder.SaveToDB() Then ErrorMessage = oOrder.ErrorMessage : Return False
            End If
            Return True
        End Function
    End Class
End Namespace

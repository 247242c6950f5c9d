Namespace Global.Fennoza.AWFinMain
    ''' <summary>The fee of an order as finance sees it: its account (Obj_Acc, table SvcAccount) and the order's
    ''' fee line (Obj_Fee, table SvcOrderFee). The two share one key: a new fee's line takes its account's key,
    ''' so a fee loads by either. An account entered without a line (finance pages) loads alone and gets its
    ''' line when saved.</summary>
    Public Class FinFee
        Private m_objService As AWSysBase.SysServer

        Public ReadOnly Property Obj_Acc As New AWFMSMainBase.SvcAccount
        Public ReadOnly Property Obj_Fee As New AWFMSMainBase.SvcOrderFee
        Public Property ErrorMessage As String = ""

        ''' <summary>0 a new fee, 1 one in the database (its account's status).</summary>
        Public Property ObjStatus As Integer
            Get
                Return Obj_Acc.ObjStatus
            End Get
            Set(ByVal value As Integer)
                Obj_Acc.ObjStatus = value
                Obj_Fee.ObjStatus = value
            End Set
        End Property

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
            Obj_Acc.SetService(oService)
            Obj_Fee.SetService(oService)
        End Sub

        ''' <summary>Reads fee lKeyID: its account and, when there is one, its line.</summary>
        Public Function LoadFromDB(ByVal lKeyID As Long) As Boolean
            ClearData()
            If Not Obj_Acc.LoadFromDB(lKeyID) Then
                ErrorMessage = Obj_Acc.ErrorMessage
                Return False
            End If
            Dim dt As DataTable = m_objService.DB_CmdTable("select OrderFeeID from SvcOrderFee where AccountID = ? or OrderFeeID = ? order by case when OrderFeeID = ? then 0 else 1 end", CInt(lKeyID), CInt(lKeyID), CInt(lKeyID))
            If dt.Rows.Count > 0 AndAlso Not Obj_Fee.LoadFromDB(CLng(dt.Rows(0)(0))) Then
                ErrorMessage = Obj_Fee.ErrorMessage
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Writes the account, then its line under the account's key. A new fee (ObjStatus 0, also after a save)
        ''' is written as a fee of its own, with a new key. The line repeats what it shares with the account (fee
        ''' type, party, side, kind, currency, price, quantity, amount, bill and order) and keeps its own dates,
        ''' notes and documents; a new line gets the account's maker and date; the account takes the line's
        ''' invoice when it has none, and the invoice it is on gets its total again (SvcInvoice.SetTotal by
        ''' the invoice's own credit/debit type).
        ''' </summary>
        Public Function SaveToDB() As Boolean
            ErrorMessage = ""
            If Obj_Acc.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew Then Obj_Acc.AccountID = 0
            If Obj_Acc.InvoID < 0 AndAlso Obj_Fee.InvoiceID > 0 Then Obj_Acc.InvoID = Obj_Fee.InvoiceID
            If Not Obj_Acc.SaveToDB() Then
                ErrorMessage = Obj_Acc.ErrorMessage
                Return False
            End If
            With Obj_Fee
                If .ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew Then
                    .OrderFeeID = Obj_Acc.AccountID
                    If .MakingDate = Date.MinValue Then .MakingDate = Obj_Acc.MakingDate
                    If String.IsNullOrEmpty(.MakingPersonNo) Then .MakingPersonNo = Obj_Acc.MakingPersonNo
                End If
                .AccountID = Obj_Acc.AccountID
                .HBillID = Obj_Acc.HBillID
                .OrderBillID = Obj_Acc.OrderBillID
                .FeeTypeNo = Obj_Acc.FeeTypeNo
                .FeeObjectNo = Obj_Acc.FeeObjectNo
                .CreditDebitType = Obj_Acc.CreditDebitType
                .AccountType = Obj_Acc.AccountType
                .CurrencyType = Obj_Acc.CurrencyType
                .UnitPrice = Obj_Acc.UnitPrice
                .Unit = Obj_Acc.Unit
                .FeeAmount = Obj_Acc.TotalFeeAmount
                .DepartmentNo = Obj_Acc.DepartmentNo
                If Not .SaveToDB() Then
                    ErrorMessage = .ErrorMessage
                    Return False
                End If
            End With
            Dim oInvo As New Tatium.AWFinMain.SvcInvoice
            oInvo.SetService(m_objService)
            If Obj_Acc.InvoID >= 0 AndAlso oInvo.LoadFromDB(Obj_Acc.InvoID) Then oInvo.SetTotal(Obj_Acc.InvoID, oInvo.CreditDebitType)
            Return True
        End Function

        ''' <summary>SaveToDB, as the truck fee pages name it.</summary>
        Public Function SaveToDBNew() As Boolean
            Return SaveToDB()
        End Function

        Public Sub ClearData()
            Obj_Acc.ClearData()
            Obj_Fee.ClearData()
            ErrorMessage = ""
        End Sub

        ''' <summary>A new account number (flow-number rule 18600) for a fee entered on its own.</summary>
        Public Function ACCNo() As String
            Return m_objService.FL_GenerateFlowNo(18600, "")
        End Function

        ''' <summary>
        ''' How many units of currency lFromCurr one unit of lToCurr is worth on dDate (TsExchRate, the newest
        ''' rate of that day or before, the department's own rate before a general one); 1 for the same
        ''' currency or when no rate is kept.
        ''' </summary>
        Public Shared Function GetExchRate(ByVal oService As AWSysBase.SysServer, ByVal lFromCurr As Integer, ByVal lToCurr As Integer, ByVal dDate As Date, ByVal strDepartmentNo As String) As Decimal
            If lFromCurr = lToCurr Then Return 1D
            If dDate.Year <= 1900 Then dDate = Now
            Dim dt As DataTable = oService.DB_CmdTable("select ExchRate from TsExchRate where coalesce(CurrFrom, 0) = ? and CurrTo = ? and ExchDate < ? and coalesce(DepartmentNo, '') in (?, '') order by case when coalesce(DepartmentNo, '') = '' then 1 else 0 end, ExchDate desc limit 1", lFromCurr, lToCurr, dDate.Date.AddDays(1), strDepartmentNo & "")
            If dt.Rows.Count = 0 OrElse oService.SB_MyVal(dt.Rows(0)(0)) <= 0 Then Return 1D
            Return CDec(oService.SB_MyVal(dt.Rows(0)(0)))
        End Function
    End Class
End Namespace

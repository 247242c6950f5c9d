Namespace Global.Tatium.AWTruckMain
    ''' <summary>
    ''' The progress nodes of a truck order or of a car bill (table SvcOrderNode, key OrderNodeID):
    ''' for each node n (1..10) OrderNode{n}Date, OrderNode{n}Flag and OrderNode{n}PersonNo.
    ''' </summary>
    Public Class SvcOrderNode
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' The base object is given the table name and OrderNodeID as the row's key.
            MyBase.New("SvcOrderNode", "OrderNodeID")
        End Sub

        Public Property OrderNodeID As Integer
        ''' <summary>
        ''' A node row belongs to an order (OrderBillID) or, when no order is given, to a car bill
        ''' (TrkCarBillID); MakeEachSave picks which column to match.
        ''' </summary>
        Public Property OrderBillID As Integer
        Public Property TrkCarBillID As Integer
        Public Property OrderNode1Flag As Integer
        Public Property OrderNode1PersonNo As String = ""
        Public Property OrderNode1Date As Date
        ''' <summary>
        ''' Each node has a flag, a person, a date and an actual date, but MakeEachSave writes only
        ''' the first three and never the actual date.
        ''' </summary>
        Public Property OrderNode1ActualDate As Date
        Public Property OrderNode2Flag As Integer
        Public Property OrderNode2PersonNo As String = ""
        Public Property OrderNode2Date As Date
        Public Property OrderNode2ActualDate As Date
        Public Property OrderNode3Flag As Integer
        Public Property OrderNode3PersonNo As String = ""
        Public Property OrderNode3Date As Date
        Public Property OrderNode3ActualDate As Date
        Public Property OrderNode4Flag As Integer
        Public Property OrderNode4PersonNo As String = ""
        Public Property OrderNode4Date As Date
        Public Property OrderNode4ActualDate As Date
        Public Property OrderNode5Flag As Integer
        Public Property OrderNode5PersonNo As String = ""
        Public Property OrderNode5Date As Date
        Public Property OrderNode5ActualDate As Date
        Public Property OrderNode6Flag As Integer
        Public Property OrderNode6PersonNo As String = ""
        Public Property OrderNode6Date As Date
        Public Property OrderNode6ActualDate As Date
        Public Property OrderNode7Flag As Integer
        Public Property OrderNode7PersonNo As String = ""
        Public Property OrderNode7Date As Date
        Public Property OrderNode7ActualDate As Date
        Public Property OrderNode8Flag As Integer
        Public Property OrderNode8PersonNo As String = ""
        Public Property OrderNode8Date As Date
        Public Property OrderNode8ActualDate As Date
        Public Property OrderNode9Flag As Integer
        Public Property OrderNode9PersonNo As String = ""
        Public Property OrderNode9Date As Date
        Public Property OrderNode9ActualDate As Date
        Public Property OrderNode10Flag As Integer
        Public Property OrderNode10PersonNo As String = ""
        Public Property OrderNode10Date As Date
        Public Property OrderNode10ActualDate As Date
        ''' <summary>The actual date of node 1 (the pages name it without the number).</summary>
        Public Property OrderNodeActualDate As Date
            Get
                ' Reading and writing both go to OrderNode1ActualDate, so the unnumbered name and
                ' node 1 never differ.
                Return OrderNode1ActualDate
            End Get
            Set(ByVal value As Date)
                OrderNode1ActualDate = value
            End Set
        End Property

        ''' <summary>
        ''' Stamps node iNode (date dtDate, flag 1, by strPersonNo, else by the login) on the node row of
        ''' order lOrderBillID, or, when that is not above 0, of car bill lTrkCarBillID; the row is made
        ''' when there is none. False (and ErrorMessage) for a node outside 1..10 or no owner.
        ''' </summary>
        Public Function MakeEachSave(ByVal lOrderBillID As Integer, ByVal lTrkCarBillID As Integer, ByVal iNode As Integer, ByVal dtDate As Date, Optional ByVal strPersonNo As String = "") As Boolean
            ' ErrorMessage is cleared first, so a True result never carries an error from an
            ' earlier call.
            ErrorMessage = ""
            ' The node number is spliced into column names below, so it is checked before any SQL
            ' is built; for example, iNode 11 would name OrderNode11Date, which no property here
            ' maps.
            If iNode < 1 OrElse iNode > 10 Then
                ErrorMessage = "节点错误：" & iNode
                Return False
            End If
            ' The order wins. lOrderBillID 5 with lTrkCarBillID 9 matches on OrderBillID=5, while
            ' lOrderBillID 0 with lTrkCarBillID 9 matches on TrkCarBillID=9; if both are 0 or
            ' negative, the check below stops the call.
            Dim strOwner As String = If(lOrderBillID > 0, "OrderBillID", "TrkCarBillID")
            Dim lOwner As Integer = If(lOrderBillID > 0, lOrderBillID, lTrkCarBillID)
            If lOwner <= 0 Then
                ErrorMessage = "找不到订单或派车单"
                Return False
            End If
            ' An empty person falls back to the login's employee number, read from the service
            ' parameters.
            If strPersonNo = "" Then strPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            Try
                ' If the owner has several rows, the one with the lowest OrderNodeID is stamped.
                Dim oRows As DataTable = m_objService.DB_CmdTable("Select OrderNodeID From SvcOrderNode Where " & strOwner & "=? Order By OrderNodeID", lOwner)
                If oRows.Rows.Count = 0 Then
                    ' When there is no row yet, one is inserted with only the owner column, and
                    ' Returning hands back its new key in the same table shape, so row 0, column 0
                    ' is read the same way on both paths.
                    oRows = m_objService.DB_CmdTable("Insert Into SvcOrderNode (" & strOwner & ") Values (?) Returning OrderNodeID", lOwner)
                End If
                Dim strNode As String = "OrderNode" & iNode
                ' Only the chosen node's date, flag (1) and person change, and the other nodes
                ' keep their values; a stamp already on that node is overwritten.
                m_objService.DB_CmdTable("Update SvcOrderNode Set " & strNode & "Date=?, " & strNode & "Flag=1, " & strNode & "PersonNo=? Where OrderNodeID=?",
                                         dtDate, strPersonNo, CInt(oRows.Rows(0)(0)))
                Return True
            Catch ex As Exception
                ' Any database error becomes False, with its message in ErrorMessage.
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace

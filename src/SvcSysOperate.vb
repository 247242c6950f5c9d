' Server-side operation handlers for shipping orders, container bills, empty-container assignment,
' container-management records, customer pricing and van (consolidation) bills. Each public
' function reads positional parameters from the request XML through GetOtherPara and converts them
' with SB_MyVal or SB_MyTrim. It then creates business objects and binds each one to the page's
' shared G_objService with SetService before any LoadFromDB or SaveToDB, and returns a Boolean
' success flag. Updates are written by setting ObjStatus to ObjSaved and calling SaveToDB.
' TakeContainer delegates each container to the private ConSaveToDB, and CalTakeContainer reverses
' what that helper links.
Imports System.Xml
Imports AWSysBase.SysConst
Imports Fennoza.AWConManage
Imports AWWebSvrCtl
Imports AWSvcMain
Imports AWFMSMain

Partial Public Class SvcSysOperate
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Creates a container bill for the order container given as parameter 1, copies the order's
    ''' Package text into TruckCode, and on success adds the new ConBillID to the reply XML. On
    ''' failure it copies the helper's ErrorMessage into m_strErrorMsg.
    ''' </summary>
    Public Function MakeConBill(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement, ByRef _
           oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        '园区提箱
        Dim bRet As Boolean = False
        Dim obj As New SvcOrderContainer
        ' Binds the helper to the same service object this page uses for parameters and database
        ' access.
        obj.SetService(G_objService)

        ' Both IDs start at -1, so if MakingConBill fails, lConBillID stays at -1 and control
        ' reaches the error branch.
        Dim lOrderContainerID As Integer = -1
        Dim lConBillID As Integer = -1

        ' Parameters are positional, and index 1 here is the order container ID.
        lOrderContainerID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 1))

        If obj.MakingConBill(lOrderContainerID) Then
            lConBillID = obj.ConBillID
        End If

        ' A positive ID is required, so a bill ID of zero or less is also handled as failure, even
        ' when MakingConBill returned True.
        If lConBillID > 0 Then
            Dim strSql As String
            Dim objRS As ADODB.Recordset
            ' Reads Package from the quantity row joined to the order bill. OrderBillID is read
            ' from obj after MakingConBill, so it belongs to the container just processed.
            strSql = "Select Package  From SvcOrderBill,SvcOrderQuantity Where SvcOrderBill.OrderQuantityID=SvcOrderQuantity.OrderQuantityID " &
                "And SvcOrderBill.OrderBillID=" & obj.OrderBillID

            objRS = Me.G_objService.DB_ExecSelectSQL(strSql)
            ' When no quantity row matches, TruckCode is left alone but the call still reports
            ' success.
            If objRS.EOF = False Then
                ' Single quotes in the package text are doubled so the text can sit inside a SQL
                ' string literal. This statement sets the new bill.
                strSql = "Update SvcConBill Set TruckCode='" & Replace(Me.G_objService.SB_MyTrim(objRS!Package), "'", "''") & "' Where ConBillID=" & lConBillID
                Me.G_objService.DB_ExecSelectSQL(strSql)


                ' Gives every container bill of the same order bill the same TruckCode, which
                ' covers the new bill again plus any bills already made for that order.
                strSql = "Update SvcConBill Set TruckCode='" & Replace(Me.G_objService.SB_MyTrim(objRS!Package), "'", "''") &
                    "' Where SvcConBill.OrderBIllID=" & obj.OrderBillID
                Me.G_objService.DB_ExecSelectSQL(strSql)
            End If

            bRet = True
            ' The success header is written first, and ConBillID is appended after it as a child
            ' element.
            Me.GetXmlRetBase(oXMLRet, oRootRet, True, "Successfully!")
            Me.AddOneElem(oXMLRet, oRootRet, "ConBillID", lConBillID)
        Else
            bRet = False
            Me.m_strErrorMsg = obj.ErrorMessage
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Adds whole order bills to a van container bill. Parameter 1 is the container bill ID and
    ''' parameter 2 is a comma list of order bill IDs. Each ID goes to VanAddHBill with the whole
    ''' flag True and zero van ID, volume and weight.
    ''' </summary>
    Public Function VanHBLAll(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
        ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim bRet As Boolean = False
        Dim lConBillID As Integer = -1
        Dim strTmp, arrCont() As String
        Dim i As Integer

        Dim obj As New SvcConBill
        obj.SetService(G_objService)

        lConBillID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        strTmp = Me.G_objService.SB_MyTrim(Me.GetOtherPara(oXMLPara, oRootPara, 2))
        ' The result starts True and only turns False when an add fails. One failure makes the
        ' call return False, but the remaining IDs are still processed, and an empty list returns
        ' True.
        bRet = True

        ' Items are fetched by 1-based index. For example, "12,15" gives a count of 2 and calls
        ' with 12, then 15.
        Dim nCount As Integer = G_objService.SB_SeperateGetCount(strTmp, ",")
        For i = 1 To nCount
            If Not obj.VanAddHBill(lConBillID, True, G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(strTmp, i, ",")), 0, 0, 0) Then
                bRet = False
            End If
        Next

        Return bRet
    End Function


    ''' <summary>
    ''' Assigns a container code (parameter 2) to one order container (parameter 1), then creates
    ''' its container-management link through MakeConMCon(-1), whose result becomes the return
    ''' value.
    ''' </summary>
    Public Function SetConCode(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
       ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        '重箱设置箱号
        Dim bRet As Boolean = False

        Dim strConCode As String
        Dim objMTCon As New ConMTContainer
        Dim objOrderCon As New SvcOrderContainer
        Dim lOrderContainerID As Integer
        bRet = False
        objMTCon.SetService(G_objService)
        objOrderCon.SetService(G_objService)

        lOrderContainerID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        strConCode = Me.G_objService.SB_MyTrim(Me.GetOtherPara(oXMLPara, oRootPara, 2))
        ' And, not AndAlso, so both loads always run. If either load fails, the call returns False
        ' without setting m_strErrorMsg.
        If objMTCon.LoadFromDB(strConCode) And objOrderCon.LoadFromDB(lOrderContainerID) Then
            ' A ConMConID below 1 means no management link exists yet. Otherwise the call is
            ' refused with an error message.
            If objOrderCon.ConMConID < 1 Then
                objOrderCon.ContainerCode = strConCode
                ' The code is saved before MakeConMCon runs, so the link is made from the stored
                ' container code.
                objOrderCon.SaveToDB()
                bRet = objOrderCon.MakeConMCon(-1)
            Else
                bRet = False
                Me.m_strErrorMsg = "已经做过箱管，不能重复操作!"
            End If
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Parameter 1 is a comma list of order container IDs and parameter 2 a comma list of candidate
    ''' container codes. Each order container with no code receives one free candidate code of its
    ''' own container type, and that code is marked taken with StatusType 1.
    ''' </summary>
    Public Function SetConCodes(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
       ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        '重箱设置箱号
        Dim bRet As Boolean = False
        Dim strSourceCode, strCodeLst, strCode, strCode2, strSql As String
        Dim objOrderCon As New SvcOrderContainer
        Dim objMTCon As New Fennoza.AWConManage.ConMTContainer
        Dim lOrderContainerID As Integer
        Dim objRsTmp As New ADODB.Recordset

        bRet = False

        bRet = True

        objOrderCon.SetService(G_objService)
        objMTCon.SetService(G_objService)
        strSourceCode = G_objService.SB_MyTrim(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        strCodeLst = G_objService.SB_MyTrim(Me.GetOtherPara(oXMLPara, oRootPara, 2))

        ' Turns the code list into a quoted SQL IN list by consuming it from the front, one comma
        ' at a time. For example, "A1,B'2" becomes "'A1','B''2'".
        While Len(strCodeLst) <> 0
            Dim i As Integer

            i = InStr(strCodeLst, ",")
            strCode = ""
            If i > 0 Then
                strCode = "'" & Replace(Left(strCodeLst, i - 1), "'", "''") & "'"
                strCode2 = strCode2 & strCode & ","
                strCodeLst = Right(strCodeLst, Len(strCodeLst) - i)
            Else
                If Len(strCodeLst) > 0 Then
                    strCode = "'" & Replace(strCodeLst, "'", "''") & "'"
                    strCode2 = strCode2 & strCode
                    strCodeLst = ""
                End If
            End If
        End While


        Dim nCount As Integer = G_objService.SB_SeperateGetCount(strSourceCode, ",")
        For i = 1 To nCount
            If objOrderCon.LoadFromDB(G_objService.SB_SeperateGetItem(strSourceCode, i, ",")) Then
                ' Containers that already carry a code are skipped, as is all assignment when the
                ' candidate list produced nothing.
                If G_objService.SB_MyTrim(objOrderCon.ContainerCode) = "" AndAlso Len(strCode2) > 0 Then
                    Dim strCodeType As String
                    strCodeType = objOrderCon.ContainerTypeNo
                    ' Only codes of the same ContainerTypeNo with StatusType 0 qualify. The query
                    ' runs again for each container after the previous pick was saved as
                    ' StatusType 1, so two same-type containers in one call get different codes.
                    strSql = "SELECT ContainerCode FROM ConMTContainer WHERE ContainerTypeNo='" & Replace(strCodeType, "'", "''") & "' " &
                        "AND ContainerCode IN (" & strCode2 & ") AND StatusType=0"
                    objRsTmp = G_objService.DB_ExecSelectSQL(strSql)
                    If objRsTmp.EOF = False Then
                        ' Only the first returned row is used. The query sets no ordering, so
                        ' which candidate is picked is not fixed.
                        objRsTmp.MoveFirst()
                        If objMTCon.LoadFromDB(G_objService.SB_MyTrim(objRsTmp!ContainerCode)) Then
                            objMTCon.StatusType = 1
                            objOrderCon.ContainerCode = objMTCon.ContainerCode
                            ' Both objects are marked ObjSaved before saving, so SaveToDB writes
                            ' the changed status and code.
                            objMTCon.objStatus = SysObjStatusConstants.ObjSaved
                            objOrderCon.ObjStatus = SysObjStatusConstants.ObjSaved
                            objMTCon.SaveToDB()
                            objOrderCon.SaveToDB()
                            bRet = True
                        Else
                            bRet = False
                        End If
                    End If
                End If
            Else
                bRet = False
            End If
        Next

        Return bRet
    End Function

    ''' <summary>
    ''' Builds a customer air price from a base price. Parameter 1 is the PriceMain ID, whose
    ''' PriAirID selects the base air rate, and parameter 2 is the PriceCustomerAir record to
    ''' overwrite. If any of the three loads fails, nothing is written and the call returns False.
    ''' </summary>
    Public Function SetPreAirFee(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
        ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim bRet As Boolean = False

        Dim lPriceID, lAirID As Integer

        Dim objPrice As New PriceMain
        Dim objAir As New PriceAir
        Dim objPriAir As New PriceCustomerAir
        objPrice.SetService(G_objService)
        objAir.SetService(Me.G_objService)
        objPriAir.SetService(G_objService)

        lPriceID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        lAirID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 2))

        If objPrice.LoadFromDB(lPriceID) Then
            If objAir.LoadFromDB(objPrice.PriAirID) Then
                If objPriAir.LoadFromDB(lAirID) Then
                    objPriAir.ObjStatus = SysObjStatusConstants.ObjSaved
                    ' Links the customer air price back to the price record and carries its
                    ' carrier over.
                    objPriAir.PriceID = objPrice.PriceID
                    objPriAir.CarrierNo = objPrice.CarrierNo
                    ' Each weight-break value is the base count plus its matching markup. For
                    ' example, WeiLess45Count 20 with Less45Up 3 stores 23.
                    objPriAir.WeiMinCount = objAir.WeiMinCount + objAir.MinUp
                    objPriAir.WeiLess45Count = objAir.WeiLess45Count + objAir.Less45Up
                    objPriAir.WeiLess100Count = objAir.WeiLess100Count + objAir.Less100Up
                    objPriAir.WeiLess300Count = objAir.WeiLess300Count + objAir.Less300Up
                    objPriAir.WeiLess500Count = objAir.WeiLess500Count + objAir.Less500Up
                    objPriAir.WeiLess1000Count = objAir.WeiLess1000Count + objAir.Less1000Up
                    objPriAir.WeiLess2000Count = objAir.WeiLess2000Count + objAir.Less2000Up
                    objPriAir.WeiMore2000Count = objAir.WeiMore2000Count + objAir.More2000Up
                    If objPriAir.SaveToDB Then
                        bRet = True
                    Else
                        bRet = False
                    End If
                Else
                    bRet = False
                End If
            Else
                bRet = False
            End If
        Else
            bRet = False
        End If

        Return bRet
    End Function


    ''' <summary>
    ''' Sets a customer price's PriCustomerType according to the mode in parameter 2. Mode 0
    ''' compares the customer's open fees with a credit figure, and mode 5 sets type 2 directly. Any
    ''' other mode saves nothing and returns False.
    ''' </summary>
    Public Function PriceCheck(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
        ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim bRet As Boolean = False
        Dim iID, iType As Integer
        Dim objPriceC As New PriceCustomer
        Dim objCredit As New MTObject
        Dim strSql As String
        Dim objRs As New ADODB.Recordset

        Dim douTmp, douTmp2 As Double

        objPriceC.SetService(G_objService)
        objCredit.SetService(G_objService)

        iID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        iType = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 2))
        If objPriceC.LoadFromDB(iID) Then
            Select Case iType
                Case 0
                    ' Sums FeeAmount for fees with AccountType 0 and CreditDebitType 1, on
                    ' accounts whose OverFlag is 0, billed to this customer's number, which is
                    ' quote-escaped for the literal.
                    strSql = "Select Sum(FeeAmount) AS AllFeeAmount From SvcOrderFee,SvcAccount Where SvcOrderFee.AccountID=SvcAccount.AccountID " & _
                    "And SvcOrderFee.AccountType=0 And SvcOrderFee.CreditDebitType=1 And SvcAccount.OverFlag=0 And (SvcOrderFee.FeeObjectNo='" & Replace(objPriceC.CustomerNo, "'", "''") & "')"
                    objRs = Me.G_objService.DB_ExecSelectSQL(strSql)
                    If objRs.EOF = False Then
                        douTmp = Me.G_objService.SB_MyVal(objRs!AllFeeAmount)
                    Else
                        douTmp = 0
                    End If

                    ' The comparison limit is DebitCount of the MTObject loaded by customer
                    ' number. When that load fails the limit is 0, so any positive fee total
                    ' exceeds it.
                    If objCredit.LoadFromDB(objPriceC.CustomerNo) Then
                        douTmp2 = objCredit.DebitCount
                    Else
                        douTmp2 = 0
                    End If

                    ' Strictly greater gives type 1, and otherwise type 2. For example, fees 12000
                    ' against a limit of 10000 gives 1, while 10000 against 10000 gives 2.
                    If douTmp > douTmp2 Then
                        objPriceC.PriCustomerType = 1
                    Else
                        objPriceC.PriCustomerType = 2
                    End If

                    objPriceC.ObjStatus = SysObjStatusConstants.ObjSaved
                    If objPriceC.SaveToDB Then
                        bRet = True
                    Else
                        bRet = False
                    End If
                Case 5
                    objPriceC.PriCustomerType = 2
                    objPriceC.ObjStatus = SysObjStatusConstants.ObjSaved
                    If objPriceC.SaveToDB Then
                        bRet = True
                    Else
                        bRet = False
                    End If
            End Select


        Else
            bRet = False
        End If

        Return bRet
    End Function


    ''' <summary>
    ''' Sets PriCustomerType to 4 on the customer price given as parameter 1. It returns False if
    ''' the load or the save fails.
    ''' </summary>
    Public Function PriceBack(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
       ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim bRet As Boolean = False
        Dim iID, iType As Integer
        Dim objPriceC As New PriceCustomer
        objPriceC.SetService(G_objService)

        iID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 1))

        If objPriceC.LoadFromDB(iID) Then
            objPriceC.PriCustomerType = 4
            objPriceC.ObjStatus = SysObjStatusConstants.ObjSaved
            If objPriceC.SaveToDB Then
                bRet = True
            Else
                bRet = False
            End If
        Else
            bRet = False
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Releases container codes from a comma list of order container IDs. Each linked container
    ''' goes back to StatusType 0 and the order container's code is cleared. Order containers with a
    ''' blank code are skipped without touching the result.
    ''' </summary>
    Public Function ConCodesCancel(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
       ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim objMTCon As New Fennoza.AWConManage.ConMTContainer
        Dim objOrderCon As New SvcOrderContainer
        Dim strCodeLst As String
        Dim bRet As Boolean = False
        Dim nCount, i As Integer
        Dim lOrderContainerID As Integer
        objMTCon.SetService(G_objService)
        objOrderCon.SetService(G_objService)

        strCodeLst = G_objService.SB_MyTrim(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        bRet = True
        nCount = G_objService.SB_SeperateGetCount(strCodeLst, ",")
        For i = 1 To nCount
            If objOrderCon.LoadFromDB(G_objService.SB_SeperateGetItem(strCodeLst, i, ",")) Then
                If G_objService.SB_MyTrim(objOrderCon.ContainerCode) <> "" Then
                    If objMTCon.LoadFromDB(G_objService.SB_MyTrim(objOrderCon.ContainerCode)) Then
                        ' Returning the code to status 0 makes it selectable again by the
                        ' StatusType=0 query in SetConCodes.
                        objMTCon.StatusType = 0
                        objMTCon.objStatus = SysObjStatusConstants.ObjSaved
                        objOrderCon.ContainerCode = ""
                        objOrderCon.ObjStatus = SysObjStatusConstants.ObjSaved
                        objMTCon.SaveToDB()
                        objOrderCon.SaveToDB()
                        bRet = True
                    Else
                        bRet = False
                    End If
                End If
            Else
                bRet = False
            End If
        Next

        Return bRet
    End Function

    ''' <summary>
    ''' Reverses TakeContainer for a comma list of order container IDs. The container-management
    ''' record is deleted and both links are reset to -1, but only when no fee row references that
    ''' record through Out4ID.
    ''' </summary>
    Public Function CalTakeContainer(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
        ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim objOrderCon As New SvcOrderContainer
        Dim objConCB As New Fennoza.AWConManage.ConCBMain
        Dim objMTCon As New Fennoza.AWConManage.ConMTContainer

        Dim strCodeLst As String
        Dim nCount, i As Integer
        Dim lOrderContainerID As Integer
        Dim strContainerCode As String
        Dim objRs As New ADODB.Recordset
        objOrderCon.SetService(G_objService)
        objConCB.SetService(G_objService)
        objMTCon.SetService(G_objService)


        Dim strSql As String
        Dim bTmp As Boolean = False

        strCodeLst = G_objService.SB_MyTrim(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        nCount = G_objService.SB_SeperateGetCount(strCodeLst, ",")
        For i = 1 To nCount
            If objOrderCon.LoadFromDB(G_objService.SB_SeperateGetItem(strCodeLst, i, ",")) Then
                ' Despite its name, lOrderContainerID holds the order container's ConMConID, the
                ' management record created by ConSaveToDB.
                lOrderContainerID = objOrderCon.ConMConID
                strSql = "SELECT OrderFeeID FROM SvcOrderFee WHERE Out4ID=" & lOrderContainerID
                objRs = G_objService.DB_ExecSelectSQL(strSql)
                ' An existing fee blocks the reversal for this container and leaves its links
                ' unchanged.
                If objRs.EOF = False Then
                    bTmp = False
                Else
                    strContainerCode = objOrderCon.ContainerCode
                    If objMTCon.LoadFromDB(strContainerCode) Then
                        ' Links are cleared only after Delete succeeds, so a failed delete leaves
                        ' both sides pointing at the record.
                        If objConCB.Delete(lOrderContainerID) Then
                            objMTCon.ConManageID = -1
                            objMTCon.objStatus = SysObjStatusConstants.ObjSaved
                            objMTCon.SaveToDB()

                            objOrderCon.ConMConID = -1
                            objOrderCon.ObjStatus = SysObjStatusConstants.ObjSaved
                            objOrderCon.SaveToDB()
                            bTmp = True
                        End If
                    End If

                End If
            End If
        Next

        ' Returns False when no container completed a reversal. Otherwise the flag reflects the
        ' assignments made in the loop above.
        Return bTmp
    End Function


    ''' <summary>
    ''' Creates container-management records for a comma list of order container IDs through
    ''' ConSaveToDB. It returns True when at least one record was created.
    ''' </summary>
    Public Function TakeContainer(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
        ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim objOrderCon As New SvcOrderContainer
        Dim strCodeLst, strCodeLstR As String
        Dim nCount, i, j, k As Integer

        objOrderCon.SetService(G_objService)

        Dim bRet As Boolean

        bRet = False
        Dim lOrderContainerID As Integer
        strCodeLst = G_objService.SB_MyTrim(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        strCodeLstR = ""

        nCount = G_objService.SB_SeperateGetCount(strCodeLst, ",")
        For i = 1 To nCount
            If objOrderCon.LoadFromDB(G_objService.SB_SeperateGetItem(strCodeLst, i, ",")) Then
                ' Only the ID is passed on, and ConSaveToDB loads the order container again with
                ' its own object.
                lOrderContainerID = objOrderCon.OrderContainerID
                k = ConSaveToDB(lOrderContainerID)
                If k > 0 Then
                    ' Collects each new ConMConID. For example, IDs 7 and 9 build "7,9,", which
                    ' the trim below shortens to "7,9". Only whether the list is empty decides the
                    ' result.
                    strCodeLstR = strCodeLstR & G_objService.SB_MyTrim(k) & ","
                End If
            End If
        Next

        If Len(G_objService.SB_MyTrim(strCodeLstR)) > 0 Then
            strCodeLstR = Left(G_objService.SB_MyTrim(strCodeLstR), Len(G_objService.SB_MyTrim(strCodeLstR)) - 1)
        End If

        If Len(G_objService.SB_MyTrim(strCodeLstR)) > 0 Then
            bRet = True
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Builds and saves a ConCBMain record for one order container from its order bill and its
    ''' assigned container code. It then links the new ConMConID into both the container and the
    ''' order container, and returns that ID, or -1 if a load or the save fails.
    ''' </summary>
    Private Function ConSaveToDB(ByVal lOBLConID As Integer) As Integer
        Dim objConCB As New Fennoza.AWConManage.ConCBMain
        Dim objOrderCB As New SvcCBWholeBill
        Dim objOrderCon As New SvcOrderContainer
        Dim objMTCon As New Fennoza.AWConManage.ConMTContainer

        objConCB.SetService(G_objService)
        objOrderCB.SetService(G_objService)
        objOrderCon.SetService(G_objService)
        objMTCon.SetService(G_objService)

        Dim strContainerCode As String
        Dim lMTContainerID, lOrderBillID As Integer
        Dim lTmp As Integer

        If objOrderCon.LoadFromDB(lOBLConID) Then
            strContainerCode = objOrderCon.ContainerCode
            lOrderBillID = objOrderCon.OrderBillID
            If objOrderCB.LoadFromDB(lOrderBillID) Then
                If objMTCon.LoadFromDB(strContainerCode) Then
                    ' An ImExType of 0 fills the export side with ConImExType 2 and ConOpType 2,
                    ' and any other value fills the import side with 1 and 1. Only one side is
                    ' populated per record.
                    If objOrderCB.Obj_OrderBill.ImExType = 0 Then
                        objConCB.Obj_Export.Obj_ConMImEx.OrderBillID = lOrderBillID
                        objConCB.Obj_Export.Obj_ConMImEx.OrderCustomerID = objOrderCB.Obj_Customer.OrderCustomerID
                        objConCB.Obj_Export.Obj_ConMImEx.OrderPortID = objOrderCB.Obj_Port.OrderPortID
                        objConCB.Obj_Export.Obj_ConMImEx.OrderDisVslvoyageID = objOrderCB.Obj_DisVslvoyage.OrderDisVslvoyageID
                        objConCB.Obj_Export.Obj_ConMImEx.OrderQuantityID = objOrderCB.Obj_Quantity.OrderQuantityID
                        objConCB.Obj_Export.Obj_ConMImEx.OrderBillCode = objOrderCB.Obj_OrderBill.OrderBillCode
                        objConCB.Obj_Export.Obj_ConMImEx.ConImExType = 2
                        ' The value read with parameter 101 fills every maker and operator person
                        ' field, while parameter 100 gives the department.
                        objConCB.Obj_Export.Obj_ConMImEx.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        objConCB.Obj_Export.Obj_ConMImEx.MakingDate = Now
                        ' Times are stored as 24-hour "HH:mm" text, for example "14:05".
                        objConCB.Obj_Export.Obj_ConMImEx.MakingTime = Format(Now, "HH:mm")

                        objConCB.Obj_ExOP.Obj_ConOP.ConOpType = 2
                        objConCB.Obj_ExOP.Obj_ConOP.MakingDate = Now
                        objConCB.Obj_ExOP.Obj_ConOP.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    Else
                        objConCB.Obj_Import.Obj_ConMImEx.OrderBillID = lOrderBillID
                        objConCB.Obj_Import.Obj_ConMImEx.OrderCustomerID = objOrderCB.Obj_Customer.OrderCustomerID
                        objConCB.Obj_Import.Obj_ConMImEx.OrderPortID = objOrderCB.Obj_Port.OrderPortID
                        objConCB.Obj_Import.Obj_ConMImEx.OrderDisVslvoyageID = objOrderCB.Obj_DisVslvoyage.OrderDisVslvoyageID
                        objConCB.Obj_Import.Obj_ConMImEx.OrderQuantityID = objOrderCB.Obj_Quantity.OrderQuantityID
                        objConCB.Obj_Import.Obj_ConMImEx.OrderBillCode = objOrderCB.Obj_OrderBill.OrderBillCode
                        objConCB.Obj_Import.Obj_ConMImEx.ConImExType = 1
                        objConCB.Obj_Import.Obj_ConMImEx.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        objConCB.Obj_Import.Obj_ConMImEx.MakingDate = Now
                        objConCB.Obj_Import.Obj_ConMImEx.MakingTime = Format(Now, "HH:mm")

                        objConCB.Obj_ImOP.Obj_ConOP.ConOpType = 1
                        objConCB.Obj_ImOP.Obj_ConOP.MakingDate = Now
                        objConCB.Obj_ImOP.Obj_ConOP.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    End If
                    objConCB.Obj_ConMain.ContainerCode = objMTCon.ContainerCode
                    objConCB.Obj_ConMain.ContainerTypeNo = objMTCon.ContainerTypeNo
                    objConCB.Obj_ConMain.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    objConCB.Obj_ConMain.MakingDate = Now
                    objConCB.Obj_ConMain.DepartmentNo = G_objService.LG_GetParaStr(100)

                    objConCB.Obj_ConStatus.EmptyFullFlag = 1 '出空箱
                    objConCB.Obj_ConStatus.GoodBadFlag = 0
                    objConCB.Obj_ConStatus.ValidFlag = 1
                    objConCB.Obj_ConStatus.OperateDate = Now
                    objConCB.Obj_ConStatus.OperatePersonNo = G_objService.LG_GetParaStr(101)
                    objConCB.Obj_ConStatus.OperateTime = Format(Now, "HH:mm")
                    objConCB.Obj_ConStatus.CurrStatusType = 0 '在场
                    objConCB.Obj_ConStatus.OpStatusType = 1 '提箱
                    objConCB.Obj_ConStatus.OverRentFlag = 1
                    ' The links and status updates below run only after the whole record saves,
                    ' because they need the generated IDs.
                    If objConCB.SaveToDB Then
                        lMTContainerID = objConCB.Obj_ConMain.ConMConID
                        lTmp = objConCB.Obj_ConMain.ConStatusID
                        Dim lTmp2 As Integer
                        ' Sets the upper bound of a five-row status ID window. For example,
                        ' ConStatusID 120 gives rows 120 through 124.
                        lTmp2 = lTmp + 4

                        objMTCon.objStatus = SysObjStatusConstants.ObjSaved
                        objMTCon.ConManageID = lMTContainerID
                        objMTCon.SaveToDB()

                        objOrderCon.ObjStatus = SysObjStatusConstants.ObjSaved
                        objOrderCon.ConMConID = lMTContainerID
                        objOrderCon.SaveToDB()

                        ' Completes the operation for the record's ConOperateID after both links
                        ' have been saved.
                        objConCB.Obj_Operate.OverOperate(True, objConCB.Obj_ConMain.ConOperateID, 1, "", True, "", "", "", 1)

                        ' Stamps the new ConMConID onto every ConMStatus row in that inclusive ID
                        ' window.
                        Dim strSQLTmp As String = "Update ConMStatus Set ConMConID=" & lMTContainerID & " WHERE ConMStatusID>=" & lTmp & " And ConMStatusID<=" & lTmp2

                        G_objService.DB_ExecUpdateSQL(strSQLTmp)
                    Else
                        lMTContainerID = -1
                    End If
                Else
                    lMTContainerID = -1
                End If
            Else
                lMTContainerID = -1
            End If
        Else
            lMTContainerID = -1
        End If

        Return lMTContainerID
    End Function

    ''' <summary>
    ''' Adds part of an order bill to a van container bill. The parameters are the bill ID, order
    ''' bill ID, van ID, volume and weight, and VanAddHBill's result is returned directly.
    ''' </summary>
    Public Function VanHBLPart(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
      ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim obj As New SvcConBill
        obj.SetService(G_objService)

        Dim lConBillID, lOrderBillID, lConVanID As Integer
        ' Volume and weight are held as Decimal, so the SB_MyVal results are converted on
        ' assignment.
        Dim dblVolume, dblWeight As Decimal

        lConBillID = -1

        lConBillID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 1))
        lOrderBillID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 2))
        lConVanID = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 3))
        dblVolume = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 4))
        dblWeight = Me.G_objService.SB_MyVal(Me.GetOtherPara(oXMLPara, oRootPara, 5))

        Return obj.VanAddHBill(lConBillID, False, lOrderBillID, lConVanID, dblVolume, dblWeight)
    End Function

    ''' <summary>
    ''' Deletes the container detail rows named in a comma list of IDs. The returned flag is the
    ''' outcome of the final Delete only, and an empty list returns False.
    ''' </summary>
    Public Function VanDeleteConDtl(ByRef oXMLPara As XmlDocument, ByRef oRootPara As XmlElement,
       ByRef oXMLRet As XmlDocument, ByRef oRootRet As XmlElement) As Boolean
        Dim objDtl As New SvcConDetail
        objDtl.SetService(G_objService)

        Dim strDtl As String
        Dim nCount, i, lID As Integer
        Dim bRet As Boolean
        strDtl = Me.G_objService.SB_MyTrim(Me.GetOtherPara(oXMLPara, oRootPara, 1))

        nCount = G_objService.SB_SeperateGetCount(strDtl, ",")
        For i = 1 To nCount
            lID = Me.G_objService.SB_MyVal(Me.G_objService.SB_SeperateGetItem(strDtl, i, ","))
            bRet = objDtl.Delete(lID)
        Next

        Return bRet
    End Function

End Class

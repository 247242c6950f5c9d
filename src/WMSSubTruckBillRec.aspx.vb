' Edits one truck bill record that belongs to an order bill. On the first request, Page_Load
' either loads the bill by key or prepares a new one, runs the privilege checks in PrvCheck, and
' fills the form through ShowFrObj. The save button reloads or creates the bill, copies the form
' back through SaveToObj, and calls SaveToDB. The bill object and lOBLID are rebuilt on every
' request, so a save never relies on what was loaded when the page was first shown.
Imports Fennoza.AWSysScript.SysDBModule
Public Class WMSSubTruckBillRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' This is a new instance for each request, so the save handler reloads the record before
    ''' changing it.
    ''' </summary>
    Dim oSvcTruckBill As New AWFMSMain.SvcTruckBill
    ''' <summary>
    ''' The OrderBillID query value, converted by SB_MyVal. A new bill is linked to it, ShowFrObj
    ''' reads default totals from it, and PrvCheck checks the order bill's privilege with it.
    ''' </summary>
    Dim lOBLID As Integer
    ''' <summary>
    ''' Set to 1 at the end of every save click, whether or not the save succeeded.
    ''' </summary>
    Public lOK As Integer
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim lRet As Boolean
        ' Must run before any LoadFromDB, SaveToDB or privilege call on the bill object.
        oSvcTruckBill.SetService(G_objService)
        lOBLID = G_objService.SB_MyVal(Me.Request("OrderBillID"))

        If Not IsPostBack Then

            If m_lKeyID > 0 Then
                '-----------------------------------------

                '若KeyID大于0,表示修改内容.
                '-----------------------------------------

                lRet = oSvcTruckBill.LoadFromDB(m_lKeyID)
                ' If the load fails, the form stays unfilled and only the error text is written to
                ' the response.
                If lRet = True Then
                    Call PrvCheck()
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oSvcTruckBill.ErrorMessage
                    Me.Response.Write(oSvcTruckBill.ErrorMessage)
                End If
                '----------------------------
            Else
                '若KeyID <= 0 表示新增.
                '----------------------------
                oSvcTruckBill.MakingDate = Now
                ' A new bill gets the current time and the value returned by LG_GetParaStr(101)
                ' before ShowFrObj copies them into the form.
                oSvcTruckBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                Call PrvCheck()
                Call ShowFrObj()
                ' These defaults are set after ShowFrObj, so they override what it copied from the
                ' empty object.
                ctTruckBillType.Value = 14
                ctCarStatus.Value = 14
            End If
        Else
            '-----------------------------------------

            '回发数据...
            '-----------------------------------------
        End If

        ' Runs on postbacks too, so the caption and tooltip are set on every response.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim lRet As Boolean
        ' A positive key means an existing record; it is loaded first so that properties without a
        ' form control keep their stored values.
        If m_lKeyID > 0 Then
            '-----------------------------------------

            '若KeyID大于0,表示修改内容.
            '-----------------------------------------

            lRet = oSvcTruckBill.LoadFromDB(m_lKeyID)
            If lRet = True Then
                ' Privilege is checked against the stored record before the form values overwrite
                ' it.
                Call PrvCheck()
                Call SaveToObj()
                '------------------------------------------
                lRet = oSvcTruckBill.SaveToDB(1, -1)
                If lRet = True Then
                    '首次新增,而立即修改的情况...

                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.Exist
                Else
                    ' Adds ObjStatus to the message to show what state the object was in when the
                    ' save failed.
                    m_strErrorMsg = "objStatus=" & CStr(oSvcTruckBill.ObjStatus) & "Save Data Error!" & oSvcTruckBill.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oSvcTruckBill.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            '----------------------------
            '若KeyID <= 0 表示新增.
            '----------------------------

            Call SaveToObj()
            ' The form has no control for the order link, so it is taken from the query string
            ' after SaveToObj has run.
            oSvcTruckBill.OrderBillID = lOBLID
            ' Here the check runs after the new object has been filled from the form.
            Call PrvCheck()
            lRet = oSvcTruckBill.SaveToDB(1, -1)
            If lRet = True Then

            Else
                m_strErrorMsg = "Save Data Error!" & oSvcTruckBill.ErrorMessage
            End If
        End If
        ' This also runs when loading or saving failed; only m_strErrorMsg shows that.
        lOK = 1
    End Sub

    ''' <summary>
    ''' Copies each bill property into its control, then replaces zero totals with the order's
    ''' quantity figures.
    ''' </summary>
    Private Sub ShowFrObj()
        ctStatusTruckFlag.Value = oSvcTruckBill.StatusTruckFlag
        nmDistantCount.Value = oSvcTruckBill.DistantCount
        txtTruckCode.Value = oSvcTruckBill.TruckCode
        txtSendCompanyNo.Value = oSvcTruckBill.SendCompanyNo
        mtMakingPersonNo.Value = oSvcTruckBill.MakingPersonNo
        dtMakingDate.Value = oSvcTruckBill.MakingDate
        txtClassNo.Value = oSvcTruckBill.ClassNo
        txtRetComPanyNo.Value = oSvcTruckBill.RetCompanyNo
        ctTruckCarType.Value = oSvcTruckBill.TruckCarType
        ctTruckBillType.Value = oSvcTruckBill.TruckBillType
        nmBadQtyCount.Value = oSvcTruckBill.BadQtyCount
        nmCarQtyCount.Value = oSvcTruckBill.CarQtyCount
        mtTruckCompanyNo.Value = oSvcTruckBill.TruckCompanyNo
        dtTrkResultDate.Value = oSvcTruckBill.TrkResultDate
        nmTrkQtyCount.Value = oSvcTruckBill.TrkQtyCount
        nmTrkWeightCount.Value = oSvcTruckBill.TrkWeightCount
        nmTrkVolumnCount.Value = oSvcTruckBill.TrkVolumnCount
        txtGettingAddress.Value = oSvcTruckBill.GettingAddress
        txtTrkLinkMan.Value = oSvcTruckBill.GetContactor
        txtTrkTel.Value = oSvcTruckBill.GetTel
        dtGetBegDate.Value = oSvcTruckBill.GetBegDate
        txtSendingAddress.Value = oSvcTruckBill.SendingAddress
        txtSendContactor.Value = oSvcTruckBill.SendContactor
        txtSendTel.Value = oSvcTruckBill.SendTel
        dtSendBegDate.Value = oSvcTruckBill.SendBegDate
        txtTruckNote.Value = oSvcTruckBill.TruckNote
        txtProcessNote.Value = oSvcTruckBill.ProcessNote
        Dim nQtyCount As Integer
        Dim decWeightCount, decVolumnCount As Decimal
        ' ISNULL turns null columns into 0. When lOBLID is 0 or no row matches, EOF is true and
        ' all three defaults stay 0.
        Dim strSQL As String = "Select ISNULL(QuantityCount,0),ISNULL(WeightCount,0),ISNULL(VolumnCount,0) from SvcOrderQuantity a inner join SvcOrderBill b on a.OrderQuantityID=b.OrderQuantityID where b.OrderBillID=" & lOBLID
        Dim rsTmp As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
        If Not rsTmp.EOF Then
            nQtyCount = G_objService.SB_MyVal(rsTmp.Fields(0).Value)
            decWeightCount = G_objService.SB_MyVal(rsTmp.Fields(1).Value)
            decVolumnCount = G_objService.SB_MyVal(rsTmp.Fields(2).Value)
        End If
        rsTmp.Close()
        ' Only a stored total of zero is replaced. For example, if TrkQtyCount is 0 and the order
        ' quantity is 12, the form shows 12, while a stored 5 stays 5. The new value reaches the
        ' object only when SaveToObj runs on save.
        If oSvcTruckBill.TrkQtyCount = 0 Then
            nmTrkQtyCount.Value = nQtyCount
        End If
        If oSvcTruckBill.TrkWeightCount = 0 Then
            nmTrkWeightCount.Value = decWeightCount
        End If
        If oSvcTruckBill.TrkVolumnCount = 0 Then
            nmTrkVolumnCount.Value = decVolumnCount
        End If
    End Sub

    ''' <summary>
    ''' The reverse of ShowFrObj, and the two must pair the same controls and properties; for
    ''' example, txtTrkLinkMan goes with GetContactor and txtTrkTel goes with GetTel.
    ''' </summary>
    Private Sub SaveToObj()
        oSvcTruckBill.StatusTruckFlag = ctStatusTruckFlag.Value
        oSvcTruckBill.DistantCount = nmDistantCount.Value
        oSvcTruckBill.TruckCode = txtTruckCode.Value
        oSvcTruckBill.SendCompanyNo = txtSendCompanyNo.Value
        oSvcTruckBill.MakingPersonNo = mtMakingPersonNo.Value
        oSvcTruckBill.MakingDate = dtMakingDate.Value
        oSvcTruckBill.ClassNo = txtClassNo.Value
        oSvcTruckBill.RetCompanyNo = txtRetComPanyNo.Value
        oSvcTruckBill.TruckCarType = ctTruckCarType.Value
        oSvcTruckBill.TruckBillType = ctTruckBillType.Value
        oSvcTruckBill.BadQtyCount = nmBadQtyCount.Value
        oSvcTruckBill.CarQtyCount = nmCarQtyCount.Value
        oSvcTruckBill.TruckCompanyNo = mtTruckCompanyNo.Value
        oSvcTruckBill.TrkResultDate = dtTrkResultDate.Value
        oSvcTruckBill.TrkQtyCount = nmTrkQtyCount.Value
        oSvcTruckBill.TrkWeightCount = nmTrkWeightCount.Value
        oSvcTruckBill.TrkVolumnCount = nmTrkVolumnCount.Value
        oSvcTruckBill.GettingAddress = txtGettingAddress.Value
        oSvcTruckBill.GetContactor = txtTrkLinkMan.Value
        oSvcTruckBill.GetTel = txtTrkTel.Value
        oSvcTruckBill.GetBegDate = dtGetBegDate.Value
        oSvcTruckBill.SendingAddress = txtSendingAddress.Value
        oSvcTruckBill.SendContactor = txtSendContactor.Value
        oSvcTruckBill.SendTel = txtSendTel.Value
        oSvcTruckBill.SendBegDate = dtSendBegDate.Value
        oSvcTruckBill.TruckNote = txtTruckNote.Value
        oSvcTruckBill.ProcessNote = txtProcessNote.Value
    End Sub

    ''' <summary>
    ''' Checks privilege on the bill object, on the form, and, when an order bill is given, on that
    ''' order bill. The header comments say a failed check redirects away from the page.
    ''' </summary>
    Private Sub PrvCheck()
        '-------------------------------------------------------------------
        'Check The object privilege,if No prv,redirect to another page.
        '-------------------------------------------------------------------
        Call PageChkPrvObject(1011602, oSvcTruckBill)

        '-------------------------------------------------------------------
        'Check The form privilege,if No prv,redirect to another page.
        '-------------------------------------------------------------------
        Call PageChkPrvForm(1011602)

        '-------------------------------------------------------------------
        'Check The order bill object privilege,if No prv,redirect to another page.
        '-------------------------------------------------------------------
        If lOBLID > 0 Then
            Dim oOldColor As New AWSvcMain.SvcOrderBill
            oOldColor.SetService(G_objService)
            ' If the order bill cannot be loaded, its object check is skipped and only the bill
            ' and form checks apply.
            If oOldColor.LoadFromDB(lOBLID) Then
                Call PageChkPrvObject(1000002, oOldColor)
            End If
        End If


    End Sub
End Class

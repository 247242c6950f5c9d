' Loads one shipment record into the form controls and saves edits back, using an optimistic check
' on a version stamp. On the first request Page_Load binds the service object, loads the record by
' m_lKeyID and copies it to the controls with ShowFrObj, or shows blank defaults when there is no
' key. Saving reloads the record, overlays the control values with SaveToObj, compares the stamp
' kept in ViewState, writes with SaveToDB, then redirects to reopen the saved record. PrvCheck
' runs on every request and makes the page read-only for certain user groups.
Imports AWSvcMain
Imports AWSysBase
Public Class OMSLogiOrderRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A new instance is created on every request, so it must be bound with SetService before any
    ''' load or save.
    ''' </summary>
    Public oSvcReport As New SvcReport
    ''' <summary>
    ''' Becomes 1 when the record's WorkState is 1 and the form is locked; otherwise it stays 0.
    ''' </summary>
    Public lLock As Integer = 0
    ''' <summary>
    ''' Filled only on a first request whose load succeeds; it stays empty on postbacks and for new
    ''' records.
    ''' </summary>
    Public PLTCustomerNos As String = ""

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs before the save button's click handler, so that handler relies on the service
        ' bound here.
        oSvcReport.SetService(G_objService)
        If Not IsPostBack Then


            ' A key greater than zero opens an existing record; zero or less opens a blank one.
            If m_lKeyID > 0 Then
                If oSvcReport.LoadFromDB(m_lKeyID) Then
                    ' The stamp taken at first load; BtnSave_ServerClick compares it with a fresh
                    ' reload to detect edits made by someone else in between.
                    ViewState("TimeStamp") = oSvcReport.TimeType
                    ShowFrObj()
                    PLTCustomerNos = oSvcReport.PLTCustomerNo
                Else
                    m_strErrorMsg = "Load Data Error!" + oSvcReport.ErrorMessage
                    Response.Write(oSvcReport.ErrorMessage)
                End If
            Else
                ' New record: ShipmentType is set to 0 before ShowFrObj so the checkbox shows it,
                ' and the booking date is set after ShowFrObj so Now replaces whatever the empty
                ' object held.
                oSvcReport.ShipmentType = 0
                ShowFrObj()
                dtReceiveBKGDate.Value = Now
            End If
        Else

        End If
        CtlTabExt1.FormPageIndex = 1000
        CtlTabExt1.TabPara(0) = m_lKeyID
        ' Only on a first request with a key has the record been loaded before this check; on
        ' postbacks it reads the freshly constructed object.
        If oSvcReport.WorkState = 1 Then
            lLock = 1
            Me.PageLockForm()
        End If
        mtPOL.SelPara = "POL"
        mtPOD.SelPara = "POD"
        ' This runs last, so a group lock applies whatever the record's state.
        PrvCheck()


    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        If m_lKeyID > 0 Then                                          '如果KeyID>0说明是要更新
            If oSvcReport.LoadFromDB(m_lKeyID) Then                   '先要load用户已填好的数据
                ' This copy leaves TimeType untouched, so the comparison below still sees the
                ' value just loaded from the database.
                SaveToObj()
                ' The stamp differs only if the record was saved after this page first loaded it;
                ' the alert asks the user to refresh before editing, and nothing is written.
                If ViewState("TimeStamp") <> oSvcReport.TimeType Then
                    Me.Response.Write("<script>alert('此提单已被修改，请刷新后在再修改');</script>")
                Else
                    If oSvcReport.SaveToDB() Then
                        ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.OBJECT_PROCESSED
                        ' GetLeftPart(Path) drops the current query string, so the page reopens
                        ' with only MainKey set to the record's ReportID and takes a new stamp.
                        Me.Response.Write("<script>alert('Save Successfully!');window.location.href='" + Me.Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" + CType(oSvcReport.ReportID, String) + "';</script>")
                    Else
                        m_strErrorMsg = "objStatus=" + Convert.ToString(oSvcReport.ObjStatus) + "Save Data Error!" + oSvcReport.ErrorMessage
                    End If
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oSvcReport.ErrorMessage + "Key=" + CStr(m_lKeyID)
            End If
        Else
            ' New record: ImExType is forced to 0 after the control values are copied, so the
            ' selector's value is not used.
            SaveToObj()
            oSvcReport.ImExType = 0
            If oSvcReport.SaveToDB Then
                Me.Response.Write("<script>alert('Save Successfully!');window.location.href='" + Me.Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" + CType(oSvcReport.ReportID, String) + "';</script>")

            Else
                m_strErrorMsg = "Save Data Error!" + oSvcReport.ErrorMessage
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies every displayed field from the object to its control; ComodityType and Carrier are
    ''' assigned twice with the same value.
    ''' </summary>
    Private Sub ShowFrObj()
        txtWWLNO.Value = oSvcReport.WWLNO
        txtPONO.Value = oSvcReport.PONO
        txtShipmentNO.Value = oSvcReport.ShipmentNO
        ctShipmentModelType.Value = oSvcReport.ShipmentModelType
        ctBLType.Value = oSvcReport.BLType
        ctIncotermType.Value = oSvcReport.IncotermType
        dtCOONO.Value = oSvcReport.COONO
        mtCarrier.Value = oSvcReport.Carrier
        ctRGType.Value = oSvcReport.RGType
        mtPOL.Value = oSvcReport.POL
        mtPOD.Value = oSvcReport.POD
        dtRETD.Value = oSvcReport.RETD
        dtRETA.Value = oSvcReport.RETA
        ctComodityType.Value = oSvcReport.ComodityType
        txtDGClassfication.Value = oSvcReport.DGClassfication
        txtUNCode.Value = oSvcReport.UNCode
        txtContainerType.Value = oSvcReport.ContainerType
        txtTempConNote.Value = oSvcReport.TempConNote
        nmGW.Value = oSvcReport.GW
        nmNW.Value = oSvcReport.NW
        nmVolume.Value = oSvcReport.Volume
        dtCargoReadyDate.Value = oSvcReport.CargoReadyDate
        dtReceiveBKGDate.Value = oSvcReport.ReceiveBKGDate
        ctImExType.Value = oSvcReport.ImExType
        ctComodityType.Value = oSvcReport.ComodityType
        mtPLTCustomerNo.Value = oSvcReport.PLTCustomerNo
        mtPLTForwarderNo.Value = oSvcReport.PLTForwarderNo
        mtPLTCustomNo.Value = oSvcReport.PLTCustomNo
        mtPLTTruckNo.Value = oSvcReport.PLTTruckNo
        mtPLTWareHouseNo.Value = oSvcReport.PLTWareHouseNo
        ctAirSeaType.Value = oSvcReport.AirSeaType
        txtZCReMark.Value = oSvcReport.ZCReMark
        txtCarrierNumber.Value = oSvcReport.CarrierNumber
        txtShprNo.Value = oSvcReport.ShprNo
        txtConsiGneeNo.Value = oSvcReport.ConsiGneeNo
        dtInPutData.Value = oSvcReport.InputDate
        txtPOLName.Value = oSvcReport.POLName
        txtPODName.Value = oSvcReport.PODName
        ctCusSpType.Value = oSvcReport.CusSpType
        dtRecBillDate.Value = oSvcReport.RecBillDate
        txtFATName.Value = oSvcReport.FATName
        txtFATDutyCode.Value = oSvcReport.FATDutyCode
        txtOriCountryName.Value = oSvcReport.OriCountryName
        txtOutCountryName.Value = oSvcReport.OutCountryName
        mtSalesNo.Value = oSvcReport.SalesNo
        mtMakingPersonNo.Value = oSvcReport.MakingPersonNo
        mtOPNo.Value = oSvcReport.OPNo
        chkShipmentType.Value = oSvcReport.ShipmentType
        MTCarrierNO.Value = oSvcReport.CarrierNO
        mtCarrier.Value = oSvcReport.Carrier
    End Sub


    ''' <summary>
    ''' Mirrors ShowFrObj, but WWLNO and ImExType are not read back, so on update they keep the
    ''' values just loaded.
    ''' </summary>
    Private Sub SaveToObj()
        oSvcReport.PLTCustomerNo = mtPLTCustomerNo.Value
        oSvcReport.PLTForwarderNo = mtPLTForwarderNo.Value
        oSvcReport.PLTCustomNo = mtPLTCustomNo.Value
        oSvcReport.PLTTruckNo = mtPLTTruckNo.Value
        oSvcReport.PLTWareHouseNo = mtPLTWareHouseNo.Value
        oSvcReport.AirSeaType = ctAirSeaType.Value
        oSvcReport.ShipmentModelType = ctShipmentModelType.Value
        oSvcReport.PONO = txtPONO.Value
        oSvcReport.ShipmentNO = txtShipmentNO.Value
        oSvcReport.BLType = ctBLType.Value
        oSvcReport.IncotermType = ctIncotermType.Value
        oSvcReport.COONO = dtCOONO.Value
        oSvcReport.Carrier = mtCarrier.Value
        oSvcReport.RGType = ctRGType.Value
        oSvcReport.POL = mtPOL.Value
        oSvcReport.POD = mtPOD.Value
        oSvcReport.RETD = dtRETD.Value
        oSvcReport.RETA = dtRETA.Value
        oSvcReport.ComodityType = ctComodityType.Value
        oSvcReport.DGClassfication = txtDGClassfication.Value
        oSvcReport.UNCode = txtUNCode.Value
        oSvcReport.ContainerType = txtContainerType.Value
        oSvcReport.GW = nmGW.Value
        oSvcReport.NW = nmNW.Value
        oSvcReport.Volume = nmVolume.Value
        oSvcReport.CargoReadyDate = dtCargoReadyDate.Value
        oSvcReport.ReceiveBKGDate = dtReceiveBKGDate.Value
        oSvcReport.InputDate = dtInPutData.Value
        oSvcReport.ZCReMark = txtZCReMark.Value
        oSvcReport.CarrierNumber = txtCarrierNumber.Value
        oSvcReport.ShprNo = txtShprNo.Value
        oSvcReport.ConsiGneeNo = txtConsiGneeNo.Value
        oSvcReport.TempConNote = txtTempConNote.Value
        oSvcReport.POLName = txtPOLName.Value
        oSvcReport.PODName = txtPODName.Value
        oSvcReport.CusSpType = ctCusSpType.Value
        oSvcReport.RecBillDate = dtRecBillDate.Value
        oSvcReport.FATName = txtFATName.Value
        oSvcReport.FATDutyCode = txtFATDutyCode.Value
        oSvcReport.OriCountryName = txtOriCountryName.Value
        oSvcReport.OutCountryName = txtOutCountryName.Value
        oSvcReport.SalesNo = mtSalesNo.Value
        oSvcReport.MakingPersonNo = mtMakingPersonNo.Value
        oSvcReport.OPNo = mtOPNo.Value
        oSvcReport.ShipmentType = chkShipmentType.Value
        oSvcReport.CarrierNO = MTCarrierNO.Value
        oSvcReport.Carrier = mtCarrier.Value
    End Sub


    Private Sub PrvCheck()
        Dim rs As ADODB.Recordset
        ' Looks up the user group of the employee returned by LG_GetParaStr(101); single quotes in
        ' that value are doubled before it goes into the SQL literal.
        rs = G_objService.DB_ExecSelectSQL("SELECT mtusergroup.usergroupno FROM SYSSETUSERGROUP,MTEMPLOYEE,MTDEPARTMENT AS DEPMENT,mtusergroup WHERE mtusergroup.usergroupno=SYSSETUSERGROUP.usergroupno and MTEMPLOYEE.DEPARTMENTNO *= DEPMENT.DEPARTMENTNO AND SYSSETUSERGROUP.EMPLOYEENO=MTEMPLOYEE.EMPLOYEENO AND SYSSETUSERGROUP.EMPLOYEENO='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "'", False)
        ' With no matching row nothing is locked; with several rows only the first is checked.
        If Not rs.EOF Then
            ' A group number such as "039A1" gives "039" and triggers the lock; a number shorter
            ' than three characters simply fails the comparison.
            Dim strMid As String = Mid(rs.Fields("usergroupno").Value, 1, 3)
            If strMid = "039" Then
                Me.PageLockForm()
                ' Hiding the button removes the only save path on this page, on top of the form
                ' lock.
                BtnSave.Visible = False
            End If
        End If
    End Sub


End Class

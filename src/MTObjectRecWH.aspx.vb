' Edits a warehouse object record (oMT) together with one temperature and humidity record (oObj)
' that is matched to it by ObjectNo. On the first request, the page either loads the record named
' by MainKey or prepares a new one with a generated number. ShowFrObj then copies both objects
' into the controls. On save, SaveToObj copies the controls back into both objects, DoSave writes
' them to the database, and SaveToContact may add a first contact row. Both objects are page
' fields, so they are created fresh on every request and must be reloaded before they reflect
' stored data.
Imports System.Data.SqlTypes
Imports ADODB

Partial Class MTObjectRecWH
    Inherits AWWebSvrCtl.SysPageBase

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
    End Sub

#End Region

    ''' <summary>
    ''' Main record. It is loaded on the first GET and reloaded again inside DoSave, because a
    ''' postback does not load it in Page_Load.
    ''' </summary>
    Public oMT As New AWSvcMain.MTObject
    ''' <summary>
    ''' Humidity record linked to oMT through ObjectNo. It has no key of its own on the query
    ''' string.
    ''' </summary>
    Public oObj As New Tatium.AWWMSMain.ObjHumidity
    ''' <summary>
    ''' Taken from the MTType query value and passed back in the query fragment built after a new
    ''' record is saved.
    ''' </summary>
    Public lMaintainType As AWSysBase.SysConst.MaintainTypeConstants

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置初始化页的用户代码
        oMT.SetService(G_objService)

        oObj.SetService(G_objService)
        lMaintainType = CInt(G_objService.SB_MyVal(Request("MTType")))

        Dim strFatherKey, strKey As String

        strFatherKey = G_objService.SB_MyTrim(Request("FatherKey"))
        strKey = G_objService.SB_MyTrim(Request("MainKey"))

        ' For a new record MainKey is empty, so ObjAreaNo is set to an empty string here.
        oMT.ObjAreaNo = strKey

        ' Loading and defaulting happen only on the first request. On postback the controls keep
        ' their posted values, and DoSave reads them from there.
        If Not IsPostBack Then
            ViewState("VS_strKey") = strKey
            If strKey.Length > 0 Then
                If oMT.LoadFromDB(strKey) = True Then
                    ' Finds the humidity row through the object number of the main record just
                    ' loaded.
                    Dim strSQL = "Select ObjHumidityID From ObjHumidity where ObjectNo= '" & G_objService.SB_FormatSQLString(oMT.ObjectNo) & "'"
                    Dim rd As Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
                    Dim lObjHumidityID As Integer
                    ' If no humidity row matches, lObjHumidityID keeps its default of 0, and that
                    ' 0 is what LoadFromDB receives.
                    If Not rd.EOF Then
                        lObjHumidityID = rd.Fields("ObjHumidityID").Value
                    End If
                    oObj.LoadFromDB(lObjHumidityID)
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                ' New record. With a FatherKey the number comes from MT_GetChildKey. Otherwise it
                ' is the next index in MTObject, counted only over ObjectNo values shorter than 6
                ' characters and starting from "00001".
                If strFatherKey.Length > 0 Then
                    oMT.ObjectNo = G_objService.MT_GetChildKey(7, strFatherKey, "")
                Else
                    oMT.ObjectNo = G_objService.SB_GetNextIndex("MTObject", "ObjectNo", "len(ObjectNo)<6", "00001")
                End If
                oMT.MakingDate = Now()
                ' The making person and the department default to session parameters fetched
                ' through LG_GetParaStr.
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oMT.DepartmentNo = G_objService.LG_GetParaStr(100)
                ShowFrObj()
            End If
        End If
        ' Runs on postbacks too, so the number of an existing record stays locked after a save.
        If strKey.Length > 0 Then
            txtObjectNo.Locked = True
        End If
        ' These values are set on every request, so the input check index and the tab control's
        ' settings come back after each postback. The tab control receives the key and the object
        ' number as its parameters.
        m_lInputChkIdx = 50007

        CtlTabExt1.FormPageIndex = 3003

        CtlTabExt1.TabPara(0) = strKey
        CtlTabExt1.TabPara(1) = oMT.ObjectNo
        '权限 处理小组
        PrvCheck()

    End Sub
    ''' <summary>
    ''' Any failure is reported only through m_strErrorMsg.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' Existing record: reload it, overlay the form values, save any linked humidity row, save the
    ''' main record, then the contact. New record: stamp the creation fields, reject a duplicate
    ''' Chinese name, save, then the contact, then call PageAfterSaveInit.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strKey As String
        strKey = G_objService.SB_MyTrim(Request("MainKey"))


        ' Reloading before SaveToObj keeps stored fields that the form does not carry, such as
        ' ObjInnerType and MakingDate.
        If strKey.Length > 0 Then
            If oMT.LoadFromDB(strKey) = True Then
                ' This call also fills oObj, but that data is overwritten if the humidity row
                ' loads successfully.
                SaveToObj()
                Dim strSQL = "Select ObjHumidityID From ObjHumidity where ObjectNo= '" & G_objService.SB_FormatSQLString(oMT.ObjectNo) & "'"
                Dim rd As Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
                If Not rd.EOF Then
                    Dim lObjHumidityID As Integer
                    lObjHumidityID = rd.Fields("ObjHumidityID").Value
                    ' LoadFromDB replaces oObj's values, so SaveToObj runs again to put the form
                    ' values back on top before the save.
                    If oObj.LoadFromDB(lObjHumidityID) Then
                        SaveToObj()
                    End If
                    ' SaveToDB runs even when LoadFromDB returns False. When no humidity row
                    ' exists, the humidity fields on the form are not saved at all.
                    oObj.SaveToDB()
                End If
                ' The contact is written only after the main record is saved, so the contact
                ' always refers to an existing ObjectNo.
                If oMT.SaveToDB = True Then
                    SaveToContact()
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & CStr(strKey)
            End If
        Else
            ' The ObjectNo saved for a new record is the one in txtObjectNo, which was generated
            ' on first load or typed in.
            SaveToObj()
            oMT.ObjInnerType = 1
            oMT.MakingDate = Now()
            oMT.MakingPersonNo = G_objService.LG_GetParaStr(101)
            ' The duplicate check compares ObjectNameC against every MTObject row. If a match is
            ' found, the caption fetched by DB_GetFieldCaption becomes the error, and nothing is
            ' saved.
            If CheckObjectExist(oMT.ObjectNameC) = True Then
                m_strErrorMsg = G_objService.DB_GetFieldCaption(51300400)
                DoSave = False
            Else
                If oMT.SaveToDB = True Then
                    SaveToContact()
                    ' Receives the new ObjectNo plus an "&MTType=n" query fragment. For a new
                    ' record oObj is filled by SaveToObj but is not saved in this branch.
                    PageAfterSaveInit(oMT.ObjectNo, "&MTType=" & CStr(lMaintainType), 1)
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            End If
        End If

    End Function


    ''' <summary>
    ''' Fills every control from oMT, except the humidity block, which is read from oObj. SaveToObj
    ''' mirrors this mapping field for field, so a control added here needs a matching line there.
    ''' </summary>
    Private Sub ShowFrObj()

        txtObjectNo.Value = oMT.ObjectNo
        txtRemberCode.Value = oMT.RemberCode
        txtObjectNameE.Value = oMT.ObjectNameE
        txtObjectNameC.Value = oMT.ObjectNameC
        ctValidFlag.Value = oMT.ValidFlag
        mtSalesNo.Value = oMT.SalesNo
        mtAgentNo.Value = oMT.AgentNo

        txtAddress.Value = oMT.Address
        txtZipCode.Value = oMT.ZipCode
        txtLinkMan1.Value = oMT.LinkMan1
        txtFax1.Value = oMT.Fax1
        txtTel1.Value = oMT.Tel1
        txtEMail1.Value = oMT.EMail1
        txtLinkMan2.Value = oMT.LinkMan2
        txtFax2.Value = oMT.Fax2
        txtTel2.Value = oMT.Tel2
        txtEMail2.Value = oMT.EMail2
        txtLinkMan3.Value = oMT.LinkMan3
        txtFax3.Value = oMT.Fax3
        txtTel3.Value = oMT.Tel3
        txtEMail3.Value = oMT.EMail3
        txtCustomCode.Value = oMT.CustomCode
        mtCityNo.Value = oMT.City
        mtCoutryNo.Value = oMT.CoutryNo
        txtTaxCode.Value = oMT.TaxCode
        txtObjectNote.Value = oMT.ObjectNote
        txtCompanyNote.Value = oMT.CompanyNote
        mtDepartmentNo.Value = oMT.DepartmentNo

        '公司账户信息
        txtUSDBankName.Value = oMT.USDBankName
        txtUSDBankCode.Value = oMT.USDBankCode
        txtRMBBankName.Value = oMT.RMBBankName
        txtRMBBankCode.Value = oMT.RMBBankCode
        txtSubtractName.Value = oMT.SubtractName
        txtStandarCode.Value = oMT.StandarCode


        '公司其他信息
        nmFreeStockDays.Value = oMT.FreeStockDays
        txtFinCode.Value = oMT.FinCode
        nmDebitCount.Value = oMT.DebitCount
        ctClassType.Value = oMT.ClassType
        chkObjTypeIdx.Value = oMT.ObjTypeIdx
        chkMTAppType.Value = oMT.MTAppType

        txtFeeSeperate.Value = oMT.FeeSeperate
        ctAccPayType.Value = oMT.AccPayType
        ctAccPayMonType.Value = oMT.AccPayMonType
        nmAccCutDay.Value = oMT.AccCutDay
        nmAccPayDay.Value = oMT.AccPayDay
        ctPayObjType.Value = oMT.PayObjType
        ctOutPutType.Value = oMT.OutPutType

        ctBLIssueType.Value = oMT.BLIssueType
        nmBLOriCount.Value = oMT.BLOriCount
        nmBLCopyCount.Value = oMT.BLCopyCount


        mtDistributeNo.Value = oMT.DistributeNo


        ctGiftType.Value = oMT.GiftType
        txtWebSite.Value = oMT.WebSite
        nmSalesRate.Value = oMT.SalesRate

        txtLicenseCode.Value = oMT.LicenseCode
        txtOrgCode.Value = oMT.OrgCode
        txtCheckCode.Value = oMT.CheckCode
        txtContractCode.Value = oMT.ContractCode
        dtContractDate.Value = oMT.ContractDate

        mtMTLastPersonNo.Value = oMT.MTLastPersonNo
        mtMTMKPersonNo.Value = oMT.MTMKPersonNo
        dtMTMKDate.Value = oMT.MTMKDate
        dtMTLastDate.Value = oMT.MTLastDate
        dtContractBeginDate.Value = oMT.ContractBeginDate

        chkVatNote.Value = oMT.VATNote

        mtDefLocationNo.Value = oMT.DefLocationNo
        mtAffiliatedNo.Value = oMT.AffiliatedNo

        ctWHType.Value = oMT.WHType
        ' The humidity fields come from oObj. When no humidity row was found, they show whatever
        ' oObj holds after LoadFromDB(0).
        dtCollectionDate.Value = oObj.CollectionDate
        nmInTemperature.Value = oObj.InTemperature
        nmOutTemperature.Value = oObj.OutTemperature
        nmInHumidity.Value = oObj.InHumidity
        nmOutHumidity.Value = oObj.OutHumidity
        txtTianQi.Value = oObj.TianQi

        nmWenduYJ.Value = oObj.WenduYJ
        nmShiduYJ.Value = oObj.ShiduYJ
        nmQWenduYJ.Value = oObj.QWenduYJ
        nmQShiduYJ.Value = oObj.QShiduYJ

        nmMeanTemperat.Value = oObj.MeanTemperat
        nmMeanTemperatYJ.Value = oObj.MeanTemperatYJ
        txtReservoirArea.Value = oMT.ReservoirArea

    End Sub

    ''' <summary>
    ''' Copies the controls back into oMT and oObj. It does not touch ObjInnerType, MakingDate or
    ''' MakingPersonNo, which DoSave sets for new records.
    ''' </summary>
    Private Sub SaveToObj()
        oMT.ObjectNo = txtObjectNo.Value
        oMT.RemberCode = txtRemberCode.Value
        oMT.ObjectNameE = txtObjectNameE.Value
        oMT.ObjectNameC = txtObjectNameC.Value
        oMT.ValidFlag = ctValidFlag.Value
        oMT.SalesNo = mtSalesNo.Value
        oMT.AgentNo = mtAgentNo.Value
        oMT.Address = txtAddress.Value
        oMT.ZipCode = txtZipCode.Value
        oMT.LinkMan1 = txtLinkMan1.Value
        oMT.Fax1 = txtFax1.Value
        oMT.Tel1 = txtTel1.Value
        oMT.EMail1 = txtEMail1.Value
        oMT.LinkMan2 = txtLinkMan2.Value
        oMT.Fax2 = txtFax2.Value
        oMT.Tel2 = txtTel2.Value
        oMT.EMail2 = txtEMail2.Value
        oMT.LinkMan3 = txtLinkMan3.Value
        oMT.Fax3 = txtFax3.Value
        oMT.Tel3 = txtTel3.Value
        oMT.EMail3 = txtEMail3.Value
        oMT.CustomCode = txtCustomCode.Value
        oMT.City = mtCityNo.Value
        oMT.CoutryNo = mtCoutryNo.Value
        oMT.TaxCode = txtTaxCode.Value
        oMT.ObjectNote = txtObjectNote.Value
        oMT.CompanyNote = txtCompanyNote.Value
        oMT.DepartmentNo = mtDepartmentNo.Value

        oMT.USDBankName = txtUSDBankName.Value
        oMT.USDBankCode = txtUSDBankCode.Value
        oMT.RMBBankName = txtRMBBankName.Value
        oMT.RMBBankCode = txtRMBBankCode.Value
        oMT.SubtractName = txtSubtractName.Value
        oMT.StandarCode = txtStandarCode.Value

        '托运信息
        oMT.FreeStockDays = nmFreeStockDays.Value
        oMT.FinCode = txtFinCode.Value
        oMT.DebitCount = nmDebitCount.Value
        oMT.ClassType = ctClassType.Value
        oMT.ObjTypeIdx = chkObjTypeIdx.Value
        oMT.FeeSeperate = txtFeeSeperate.Value
        oMT.AccPayType = ctAccPayType.Value
        oMT.AccPayMonType = ctAccPayMonType.Value
        oMT.AccCutDay = nmAccCutDay.Value
        oMT.AccPayDay = nmAccPayDay.Value
        oMT.PayObjType = ctPayObjType.Value
        oMT.OutPutType = ctOutPutType.Value


        oMT.BLIssueType = ctBLIssueType.Value
        oMT.BLOriCount = nmBLOriCount.Value
        oMT.BLCopyCount = nmBLCopyCount.Value

        oMT.DistributeNo = mtDistributeNo.Value

        oMT.GiftType = ctGiftType.Value
        oMT.WebSite = txtWebSite.Value
        oMT.SalesRate = nmSalesRate.Value
        oMT.LicenseCode = txtLicenseCode.Value
        oMT.OrgCode = txtOrgCode.Value
        oMT.CheckCode = txtCheckCode.Value
        oMT.ContractCode = txtContractCode.Value
        oMT.ContractDate = dtContractDate.Value

        oMT.MTLastPersonNo = mtMTLastPersonNo.Value
        oMT.MTMKPersonNo = mtMTMKPersonNo.Value
        oMT.MTMKDate = dtMTMKDate.Value
        oMT.MTLastDate = dtMTLastDate.Value
        oMT.ContractBeginDate = dtContractBeginDate.Value
        oMT.VATNote = chkVatNote.Value
        oMT.MTAppType = chkMTAppType.Value

        oMT.DefLocationNo = mtDefLocationNo.Value

        oMT.AffiliatedNo = mtAffiliatedNo.Value

        oMT.WHType = ctWHType.Value

        oObj.CollectionDate = dtCollectionDate.Value
        oObj.InTemperature = nmInTemperature.Value
        oObj.OutTemperature = nmOutTemperature.Value
        oObj.InHumidity = nmInHumidity.Value
        oObj.OutHumidity = nmOutHumidity.Value
        oObj.TianQi = txtTianQi.Value

        oObj.WenduYJ = nmWenduYJ.Value
        oObj.ShiduYJ = nmShiduYJ.Value
        oObj.QWenduYJ = nmQWenduYJ.Value
        oObj.QShiduYJ = nmQShiduYJ.Value

        oObj.MeanTemperat = nmMeanTemperat.Value
        oObj.MeanTemperatYJ = nmMeanTemperatYJ.Value
        oMT.ReservoirArea = txtReservoirArea.Value

    End Sub

    Private Sub PrvCheck()
        '对象权限
        PageChkPrvObject(1407, oMT)
        '窗口权限
        PageChkPrvForm(1407)

        ' Locks the object type checkboxes whose bit is not set in the permission value returned
        ' by LG_GetParaInt(1503).
        chkObjTypeIdx.LockItems = GetObjTypeLockItem(G_objService.LG_GetParaInt(1503))

        ' A system value of 0 or below locks the number field. This applies to new records as well
        ' as existing ones.
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(251)) <= 0 Then PageLockCtrl(txtObjectNo) '可手工输入

    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of zero-based item positions to lock. Each constant in list 49
    ''' is treated as a bit number, and the item is locked when that bit is clear in lObjPrv. For
    ''' example, with list "0,1,3" and lObjPrv 5 (binary 101), bit 0 is set, so item 0 stays open.
    ''' Bit 1 is clear, so item 1 is locked, and bit 3 is clear, so item 2 is locked. The result is
    ''' "1,2".
    ''' </summary>
    Private Function GetObjTypeLockItem(lObjPrv As Integer) As String
        Dim strList, strLockList As String
        Dim lTypeIdx, iIdx, iCount As Integer

        strLockList = ""
        strList = G_objService.DB_ConstGetAll(False, 49)

        iCount = G_objService.SB_SeperateGetCount(strList, ",")
        For iIdx = 1 To iCount
            ' iIdx is 1-based for SB_SeperateGetItem, while the lock list uses iIdx - 1 as the
            ' zero-based item position.
            lTypeIdx = G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(strList, iIdx, ","))

            ' Math.Pow returns a Double, which is converted to an integer for the bitwise And.
            If (lObjPrv And Math.Pow(2, lTypeIdx)) = 0 Then

                strLockList = strLockList & (iIdx - 1).ToString() & ","
            End If
        Next
        ' Removes the trailing comma. When every type is permitted, the result stays an empty
        ' string.
        If strLockList.Length > 0 Then strLockList = Left(strLockList, strLockList.Length - 1)
        GetObjTypeLockItem = strLockList

    End Function

    ''' <summary>
    ''' Returns True when at least one MTObject row already has this Chinese name. DoSave calls it
    ''' only for new records.
    ''' </summary>
    Private Function CheckObjectExist(strMainName As String) As Boolean
        Dim strSQL As String
        strSQL = "Select ObjectNo From MTObject Where ObjectNameC='" & G_objService.SB_FormatSQLString(strMainName) & "'"
        Dim rd As Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
        CheckObjectExist = Not rd.EOF

    End Function

    ''' <summary>
    ''' Creates a contact from the first link-man slot, but only when a link man and an object
    ''' number are both present. It adds nothing if the object already has any contact, so later
    ''' edits to LinkMan1 never reach MTContact.
    ''' </summary>
    Private Sub SaveToContact()
        Dim strSQL As String
        ' And evaluates both sides, so both LinkMan1 and ObjectNo are read even when the first
        ' test fails.
        If oMT.LinkMan1.Length > 0 And oMT.ObjectNo.Length > 0 Then
            strSQL = "Select ContactNo From MTContact Where ObjectNo='" & G_objService.SB_FormatSQLString(oMT.ObjectNo) & "'"
            Dim rd As Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
            If rd.EOF Then
                Dim objC As New AWSvcMain.MTContact
                objC.SetService(G_objService)
                ' The contact number is the next index over all MTContact rows, starting from
                ' "0001".
                objC.ContactNo = G_objService.SB_GetNextIndex("MTContact", "ContactNo", "", "0001")
                objC.ContactNameC = oMT.LinkMan1
                objC.WorkTel1 = oMT.Tel1
                objC.FaxCode1 = oMT.Fax1
                objC.EMail = oMT.EMail1
                objC.ObjectNo = oMT.ObjectNo
                objC.ValidFlag = 1
                objC.DeleteFlag = 1
                objC.SaveToDB()

            End If
        End If
    End Sub

End Class

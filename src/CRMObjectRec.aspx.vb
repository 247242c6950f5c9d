' Edits one MTObject record: it loads an existing row or prepares a new one, shows it in the form,
' and writes the form back on save. Page_Load reads MTType, FatherKey and MainKey from the
' request. On the first request it loads the row named by MainKey, or builds a new record with a
' generated ObjectNo, and ShowFrObj copies the object's fields into the controls. The save button
' runs DoSave, which copies the controls into oMT through SaveToObj, saves the row and then may
' seed one MTContact row. PrvCheck runs on every request after the tab setup and applies
' permission-based locks.
Imports System.Web.UI.WebControls
Imports AWSysBase
Imports AWSvcMain

Public Class CRMObjectRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtObjectNo As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRemberCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents MtProfitCenterNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtSalesNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctValidFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtObjectNameC As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtCheckCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtDepartmentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents chkObjTypeIdx As AWWebSvrCtl.CustomControls.CtlCheckList
    Protected WithEvents txtObjectNameE As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtFinCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtCustomCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtWebSite As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtStandarCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents chkMTAppType As AWWebSvrCtl.CustomControls.CtlCheckList
    Protected WithEvents txtAddress As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtCoutryNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtCityNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtObjectNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtAgentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtSectionNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtDefLocationNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtAffiliatedNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtCompanyNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLinkMan3 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTel3 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtFax3 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents CtlTabExt1 As AWWebSvrCtl.CustomControls.CtlTabExt
    Protected WithEvents txtLinkMan1 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTel1 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtFax1 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEMail1 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLinkMan2 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTel2 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtFax2 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEMail2 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctBLIssueType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmBLOriCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmBLCopyCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmFreeStockDays As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtContractCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtContractBeginDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtContractDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtZipCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctGiftType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtSubtractName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents nmSalesRate As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents chkVatNote As AWWebSvrCtl.CustomControls.CtlCheckList
    Protected WithEvents txtOrgCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtMTMKPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMTMKDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtLicenseCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtMTLastPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMTLastDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtFeeSeperate As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctClassType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmDebitCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmAccPayDay As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctAccPayType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctAccPayMonType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmAccCutDay As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctPayObjType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctOutPutType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtTaxCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtEMail3 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtUSDBankCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtUSDBankName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRMBBankCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRMBBankName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtDistributeNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents nmFatherNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtClassNo As AWWebSvrCtl.CustomControls.CtlConst

    ''' <summary>
    ''' A new instance is created with each page instance, so on a postback it is empty until DoSave
    ''' reloads it. It carries the record from loading to display, or from form to database, within
    ''' one request.
    ''' </summary>
    Public oMT As New MTObject
    ''' <summary>
    ''' Taken from the MTType request value on every load. DoSave passes it back in the query string
    ''' after a new record is saved.
    ''' </summary>
    Public lMaintainType As SysConst.MaintainTypeConstants

    '網頁項目設定完成

    Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Only calls the base initialization, which SysPageBase relies on before Page_Load runs.
    ''' </summary>
    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Dim strMTKey As String
        Dim strFatherKey As String
        ' The service must be attached before LoadFromDB or SaveToDB, because the object reaches
        ' the database through it.
        oMT.SetService(G_objService)
        lMaintainType = G_objService.SB_MyVal(Request.Item("MTType"))
        strFatherKey = G_objService.SB_MyTrim(Request.Item("FatherKey"))
        strMTKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        oMT.ObjAreaNo = strMTKey
        If Not Page.IsPostBack Then
            ' Keeps the key seen on the first request in view state, so it is available across
            ' postbacks.
            ViewState("VS_strKey") = strMTKey
            If strMTKey.Length > 0 Then
                ' If loading fails, the controls stay unfilled and the object's error text goes to
                ' both m_strErrorMsg and the response.
                If oMT.LoadFromDB(strMTKey) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                ' A new record starts with the department taken from login parameter 100. The user
                ' can still change it in mtDepartmentNo.
                oMT.DepartmentNo = G_objService.LG_GetParaStr(100)
                ' With a FatherKey, the new ObjectNo is derived from the parent by MT_GetChildKey.
                ' Otherwise SB_GetNextIndex returns the next MTObject.ObjectNo, seeded with
                ' "0001".
                If strFatherKey.Length > 0 Then
                    oMT.ObjectNo = G_objService.MT_GetChildKey(SysConst.MaintainTypeConstants.MT_Object, strFatherKey, "")
                Else
                    oMT.ObjectNo = G_objService.SB_GetNextIndex("MTObject", "ObjectNo", "", "0001")
                End If
                ' New records get the default type index 1024, which ShowFrObj then shows as the
                ' check list value.
                oMT.ObjTypeIdx = 1024
                ShowFrObj()
            End If

        Else
        End If

        ' This runs on postbacks too. SaveToObj copies txtObjectNo back into oMT.ObjectNo, so
        ' editing it would save under a key different from the MainKey row that DoSave reloads.
        If strMTKey.Length > 0 Then
            txtObjectNo.Locked = True
        End If
        ' These settings sit outside the IsPostBack test, so the tab control gets them on every
        ' request, including saves.
        m_lInputChkIdx = 50007
        CtlTabExt1.FormPageIndex = 3000
        CtlTabExt1.TabPara(0) = strMTKey
        ' Restricts the contact tab to rows whose ObjectNo equals the key, escaped by
        ' SB_FormatSQLString. For a new record the key is empty, so the filter becomes
        ' ObjectNo=''.
        CtlTabExt1.TabPara(2) = " And (MTContact.ObjectNo='" + G_objService.SB_FormatSQLString(strMTKey) + "')"
        ' Runs last so its locks apply after the controls have been filled and configured.
        PrvCheck()
    End Sub

    ''' <summary>
    ''' The save button's only action is DoSave; any error text is left in m_strErrorMsg.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' An existing record (non-empty MainKey) is reloaded, overwritten from the form and saved. A
    ''' new record is first checked for a duplicate ObjectNameC and, after saving, hands its new
    ''' ObjectNo to PageAfterSaveInit. In both paths SaveToContact runs only after a successful
    ''' SaveToDB.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strMTKey As String


        strMTKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        If strMTKey.Length > 0 Then
            ' The reload comes first because this request's oMT is a fresh object. The form values
            ' are then laid over the stored row.
            If oMT.LoadFromDB(strMTKey) = True Then
                SaveToObj()
                If oMT.SaveToDB() = True Then
                    SaveToContact()
                Else
                    m_strErrorMsg = "Save Data Error!" + oMT.ErrorMessage
                End If
            Else
                ' The key is appended to the message. For example, a failed load of "0005" ends
                ' with "Key=0005".
                m_strErrorMsg = "Save Data But Load Error!" + oMT.ErrorMessage + "Key=" + Convert.ToString(strMTKey)
            End If
        Else
            SaveToObj()
            ' The duplicate-name check applies only to new records. When an existing record is
            ' edited, its ObjectNameC is not compared with other rows.
            If CheckObjectExist(oMT.ObjectNameC) = True Then
                m_strErrorMsg = G_objService.DB_GetFieldCaption(51300400)
                DoSave = False
            Else
                If oMT.SaveToDB() = True Then
                    SaveToContact()
                    ' For example, with lMaintainType 3 the extra query text is "&MTType=3", so
                    ' the page that follows keeps the same maintain type along with the new
                    ' ObjectNo.
                    PageAfterSaveInit(oMT.ObjectNo, "&MTType=" + CInt(lMaintainType).ToString, 1)
                Else
                    m_strErrorMsg = "Save Data Error!" + oMT.ErrorMessage
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies each oMT property into its control one-to-one. It mirrors SaveToObj, so a new field
    ''' needs a line in both or it will not round-trip.
    ''' </summary>
    Private Sub ShowFrObj()
        MtProfitCenterNo.Value = oMT.ProfitCenterNo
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
        txtUSDBankName.Value = oMT.USDBankName
        txtUSDBankCode.Value = oMT.USDBankCode
        txtRMBBankName.Value = oMT.RMBBankName
        txtRMBBankCode.Value = oMT.RMBBankCode
        txtSubtractName.Value = oMT.SubtractName
        txtStandarCode.Value = oMT.StandarCode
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
        mtSectionNo.Value = oMT.SectionNo
        mtAffiliatedNo.Value = oMT.AffiliatedNo

    End Sub


    ''' <summary>
    ''' The reverse of ShowFrObj. ObjectNo comes from txtObjectNo, so a key generated in Page_Load
    ''' reaches the database only through what the textbox posts back.
    ''' </summary>
    Private Sub SaveToObj()
        oMT.ProfitCenterNo = MtProfitCenterNo.Value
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
        oMT.SectionNo = mtSectionNo.Value
        oMT.AffiliatedNo = mtAffiliatedNo.Value

    End Sub

    ''' <summary>
    ''' Applies the permission checks for privilege 1407 to the object and the form. It also locks
    ''' the ObjTypeIdx items the user's rights exclude, and locks txtObjectNo when system value 251
    ''' is zero or less.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(1407, oMT)
        PageChkPrvForm(1407)
        ' Login parameter 1503 is a bit mask. GetObjTypeLockItem turns it into the zero-based list
        ' positions that the check list should lock.
        chkObjTypeIdx.LockItems = GetObjTypeLockItem(G_objService.LG_GetParaInt(1503))
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(251)) <= 0 Then
            PageLockCtrl(txtObjectNo)
        End If

    End Sub

    ''' <summary>
    ''' Walks the comma list of constants of type 49 and tests each constant's value as a bit
    ''' position in lObjPrv. Positions whose bit is clear are collected as zero-based item indexes.
    ''' For example, list "0,1,3" with lObjPrv 5 (binary 101): value 0 gives 5 And 1 = 1, so it is
    ''' kept; value 1 gives 5 And 2 = 0, so index 1 is locked; value 3 gives 5 And 8 = 0, so index 2
    ''' is locked. The result is "1,2".
    ''' </summary>
    Private Function GetObjTypeLockItem(ByVal lObjPrv As Integer) As String
        Dim strConstType As String
        Dim intI As Integer
        Dim intTmpValue As Integer
        Dim intItemCount As Integer
        Dim strLockItems As String
        strConstType = G_objService.DB_ConstGetAll(False, 49)
        strLockItems = ""
        intItemCount = G_objService.SB_SeperateGetCount(strConstType, ",")
        ' The loop index starts at 1 because SB_SeperateGetItem is called with positions from 1.
        ' The recorded lock index is intI - 1, the item's position in the list and not its
        ' constant value.
        For intI = 1 To intItemCount
            intTmpValue = G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(strConstType, intI, ","))
            ' Math.Pow returns a Double, which VB converts to an integer type before the bitwise
            ' And with lObjPrv.
            If (lObjPrv And Math.Pow(2, intTmpValue)) = 0 Then
                strLockItems = strLockItems & (intI - 1).ToString & ","
            End If
        Next
        ' Drops the trailing comma. An empty constant list, or a mask that permits every item,
        ' returns an empty string.
        If strLockItems.Length > 0 Then
            strLockItems = Left(strLockItems, strLockItems.Length - 1)
        End If
        Return strLockItems
    End Function

    ''' <summary>
    ''' Returns True when any MTObject row has exactly this ObjectNameC. An empty name matches rows
    ''' whose ObjectNameC is empty.
    ''' </summary>
    Private Function CheckObjectExist(ByVal strMainName As String) As Boolean
        Dim rsTemp As ADODB.Recordset
        rsTemp = G_objService.DB_ExecSelectSQL("Select ObjectNo From MTObject Where ObjectNameC='" + G_objService.SB_FormatSQLString(strMainName) + "'", False)
        Return (Not (rsTemp.EOF))

    End Function
    ''' <summary>
    ''' Creates one contact from LinkMan1 and its phone, fax and email, but only when LinkMan1 and
    ''' ObjectNo are non-empty. It also requires that the object has no contact yet, so later edits
    ''' to these fields never update an existing contact.
    ''' </summary>
    Private Sub SaveToContact()
        Dim rsTemp As ADODB.Recordset
        Dim oCT As MTContact
        If oMT.LinkMan1.Length > 0 And oMT.ObjectNo.Length > 0 Then
            rsTemp = G_objService.DB_ExecSelectSQL("Select ContactNo From MTContact Where ObjectNo='" + G_objService.SB_FormatSQLString(oMT.ObjectNo) + "'", False)
            If rsTemp.EOF Then
                oCT = New MTContact
                oCT.SetService(G_objService)
                ' The contact key is the next MTContact.ContactNo, seeded with "0001". It is not
                ' derived from the object's own key.
                oCT.ContactNo = G_objService.SB_GetNextIndex("MTContact", "ContactNo", "", "0001")
                oCT.ContactNameC = oMT.LinkMan1
                oCT.WorkTel1 = oMT.Tel1
                oCT.FaxCode1 = oMT.Fax1
                oCT.EMail = oMT.EMail1
                oCT.ObjectNo = oMT.ObjectNo
                ' Both flags are set to 1 before the contact is saved. SaveToDB's result is not
                ' checked, so a failed contact save leaves no message.
                oCT.ValidFlag = 1
                oCT.DeleteFlag = 1
                oCT.SaveToDB()
            End If

        End If
    End Sub

End Class

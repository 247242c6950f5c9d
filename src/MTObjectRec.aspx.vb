' Maintains one object record in the MTObject table through a web form, and `oMT` carries the data
' between the database and the page controls. On the first request, `Page_Load` either loads an
' existing record by `MainKey` or makes a new number (from `FatherKey` or the next free index). It
' then fills the controls with `ShowFrObj`. On save, `DoSave` rejects a duplicate mnemonic code or
' Chinese name, copies the controls back with `SaveToObj`, writes the record, and adds a first
' contact row if none exists. Permission checks run on every load after the tab parameters and
' lock state are set.
Imports AWSysBase
Public Class MTObjectRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new instance is made for each request, so on a postback it holds no loaded data until
    ''' `DoSave` calls `LoadFromDB` again.
    ''' </summary>
    Public oMT As New AWSvcMain.MTObject
    ''' <summary>
    ''' Read from the `MTType` query value and passed back through `PageAfterSaveInit` after a new
    ''' record is saved.
    ''' </summary>
    Public lMaintainType As SysConst.MaintainTypeConstants
    ''' <summary>
    ''' A value of 1 (from the `ReadOnly` request value) locks the whole form in `Page_Load`.
    ''' </summary>
    Public lLockType As Integer

    Private Sub InitializeComponent()

    End Sub

    Protected Overrides Sub OnInit(e As EventArgs)
        MyBase.OnInit(e)
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '获初始指
        oMT.SetService(G_objService)
        ' `SB_MyVal` turns the request strings into numbers, and `SB_MyTrim` trims the keys. An
        ' empty `MainKey` means a new record is being created.
        lMaintainType = G_objService.SB_MyVal(Request.Item("MTType"))
        Dim strFatherKey As String = G_objService.SB_MyTrim(Request.Item("FatherKey"))
        lLockType = G_objService.SB_MyVal(Request.Item("ReadOnly"))
        Dim strKey As String

        strKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        ' `ObjAreaNo` is set on every request, postbacks included, before any load.
        oMT.ObjAreaNo = strKey

        If Not Me.IsPostBack Then '第一次请求时，只提供数据显示。
            ' The key is kept in view state on the first request only.
            ViewState("VS_strKey") = strKey
            If strKey.Length > 0 Then
                '客户档案
                If oMT.LoadFromDB(strKey) Then
                    ' Data is pushed into the controls only on the first request. On postbacks the
                    ' controls keep the values the user posted, which `SaveToObj` later reads.
                    ShowFrObj()
                Else
                    ' A failed load leaves the controls empty and writes the error text straight
                    ' into the response as well as into `m_strErrorMsg`.
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                ' A new record starts with the department from login parameter 100 before its
                ' number is chosen.
                oMT.DepartmentNo = G_objService.LG_GetParaStr(100)
                '客户档案
                If strFatherKey.Length > 0 Then
                    '获取下级编号
                    oMT.ObjectNo = G_objService.MT_GetChildKey(SysConst.MaintainTypeConstants.mtObject, strFatherKey)
                Else
                    ' Without a parent key, the number is the next index over existing rows whose
                    ' `ObjectNo` is shorter than six characters, with "0001" as the last argument.
                    ' With a parent key, `MT_GetChildKey` builds a child number under that parent
                    ' instead.
                    oMT.ObjectNo = G_objService.SB_GetNextIndex("MTObject", "ObjectNo", "len(ObjectNo)<6", "0001")
                End If
                '客户档案默认值(不用客户资料中的代码)
                ShowFrObj()
            End If
        Else '数据提交时，读数据前的工作
        End If
        ' An existing record's number is always locked. `PrvCheck` may also lock it for new
        ' records, depending on a system value.
        If strKey.Length > 0 Then '档案不能更改Key
            txtObjectNo.Locked = True
        End If

        '档案权限控制-----------------------------------------------------------
        m_lInputChkIdx = 50007
        ' The tab control receives the key twice as plain values. Slots 2 and 3 get ready-made
        ' filter fragments that match contacts and pictures to this record, with the key escaped
        ' by `SB_FormatSQLString`. For a new record the key is empty, so these filters match an
        ' empty number.
        CtlTabExt1.FormPageIndex = 3000
        CtlTabExt1.TabPara(0) = strKey
        CtlTabExt1.TabPara(1) = strKey
        CtlTabExt1.TabPara(2) = " And (MTContact.ObjectNo='" & G_objService.SB_FormatSQLString(strKey) & "')"
        CtlTabExt1.TabPara(3) = " And (SvcOrderPic.MTKeyNo='" & G_objService.SB_FormatSQLString(strKey) & "')"
        ' The form lock is applied before `PrvCheck`, so the permission checks run on an already
        ' locked page when `ReadOnly` is 1.
        If lLockType = 1 Then
            PageLockForm()
        End If
        ' `PrvCheck` runs after the first-request load has filled `oMT`. On postbacks it runs
        ' before the save handler, because `Load` fires before button events.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' `MainKey` is read again from the request, not from view state. It decides between updating a
    ''' record and creating one.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strKey As String
        strKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        If strKey.Length > 0 Then
            '客户档案
            If oMT.LoadFromDB(strKey) Then
                Dim strSql As String
                '校验助记码
                strSql = " select RemberCode from MTObject where RemberCode='" & G_objService.SB_FormatSQLString(txtRemberCode.Value) & "' and ValidFlag=1 AND ObjectNo<>'" & G_objService.SB_FormatSQLString(strKey) & "'"
                Dim rs As ADODB.Recordset
                rs = G_objService.DB_ExecSelectSQL(strSql)
                If rs.EOF = False Then
                    ' On a duplicate, a client alert saying the mnemonic code already exists is
                    ' registered and the save stops, with nothing written.
                    Page.ClientScript.RegisterClientScriptBlock(GetType(String), "ExtMsgAlertRemberCodeUp", "ExtMsgAlert('提示','助记码已存在！请重新输入！')", True)
                    Return False
                End If
                '校验中文名称
                strSql = " select ObjectNameC from MTObject where ObjectNameC='" & G_objService.SB_FormatSQLString(txtObjectNameC.Value) & "' and ValidFlag=1  AND ObjectNo<>'" & G_objService.SB_FormatSQLString(strKey) & "'"
                Dim rs2 As ADODB.Recordset
                rs2 = G_objService.DB_ExecSelectSQL(strSql)
                If rs2.EOF = False Then
                    Page.ClientScript.RegisterClientScriptBlock(GetType(String), "ExtMsgAlertNameCUp", "ExtMsgAlert('提示','中文名称已存在！请重新输入！')", True)
                    Return False
                End If
                ' Field values are copied from the controls only after both checks pass.
                SaveToObj()
                If oMT.SaveToDB Then
                    ' The contact row is only considered once the main record has saved.
                    SaveToContact()
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                ' The key is added to the message because the save stopped before any checks when
                ' the stored record could not be loaded.
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & Convert.ToString(strKey)
            End If
        Else
            Dim strSql As String
            '校验助记码
            strSql = " select RemberCode from MTObject where RemberCode='" & G_objService.SB_FormatSQLString(txtRemberCode.Value) & "' and ValidFlag=1"
            Dim rs As ADODB.Recordset
            rs = G_objService.DB_ExecSelectSQL(strSql)
            If rs.EOF = False Then
                Page.ClientScript.RegisterClientScriptBlock(GetType(String), "ExtMsgAlertRemberCode", "ExtMsgAlert('提示','助记码已存在！请重新输入！')", True)
                Return False
            End If
            '校验中文名称
            strSql = " select ObjectNameC from MTObject where ObjectNameC='" & G_objService.SB_FormatSQLString(txtObjectNameC.Value) & "' and ValidFlag=1  "
            Dim rs2 As ADODB.Recordset
            rs2 = G_objService.DB_ExecSelectSQL(strSql)
            If rs2.EOF = False Then
                Page.ClientScript.RegisterClientScriptBlock(GetType(String), "ExtMsgAlertNameC", "ExtMsgAlert('提示','中文名称已存在！请重新输入！')", True)
                Return False
            End If
            SaveToObj()
            ' The parent number is set only on creation, so an update never changes it.
            oMT.FatherNo = G_objService.SB_MyTrim(Request.Item("FatherKey"))
            ' A second name check without the `ValidFlag` filter, so a name used by an invalid
            ' record also blocks creation. It shows the field caption with id 51300400 as the
            ' error.
            If CheckObjectExist(oMT.ObjectNameC) Then
                m_strErrorMsg = G_objService.DB_GetFieldCaption(51300400)
                Return False
            End If
            If oMT.SaveToDB() Then
                SaveToContact()
                ' After a successful insert, the page is handed the new number plus an `MTType`
                ' query fragment, so the maintain type carries forward.
                PageAfterSaveInit(oMT.ObjectNo, "&MTType=" & CInt(lMaintainType).ToString)
            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies every record field to its control. It must stay in step with `SaveToObj`: a field
    ''' added to one and not the other would either show but never save, or save whatever the
    ''' control held.
    ''' </summary>
    Private Sub ShowFrObj()
        '客户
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
        'OLD -ship support
        mtDistributeNo.Value = oMT.DistributeNo
        ctGiftType.Value = oMT.GiftType
        txtWebSite.Value = oMT.WebSite
        nmSalesRate.Value = oMT.SalesRate
        nmSales1Rate.Value = oMT.Sales1Rate
        txtLicenseCode.Value = oMT.LicenseCode
        txtOrgCode.Value = oMT.OrgCode
        txtCheckCode.Value = oMT.CheckCode
        txtContractCode.Value = oMT.ContractCode
        dtContractDate.Value = oMT.ContractDate
        mtMTLastPersonNo.Value = oMT.MTLastPersonNo
        mtMTMKPersonNo.Value = oMT.MTMKPersonNo
        dtMTMKDate.Value = oMT.MTMKDate
        '20170102年修改客户资料
        dtMTLastDate.Value = oMT.MTLastDate
        dtContractBeginDate.Value = oMT.ContractBeginDate
        chkVatNote.Value = oMT.VATNote
        mtDefLocationNo.Value = oMT.DefLocationNo
        mtSectionNo.Value = oMT.SectionNo
        mtAffiliatedNo.Value = oMT.AffiliatedNo
        ctWHType.Value = oMT.WHType
        ctObjPort.Value = oMT.ObjPort
        txtCustomsTen.Value = oMT.CustomsTen
        txtQuarantineTen.Value = oMT.QuarantineTen
        txtTradeNations.Value = oMT.TradeNations
        txtAEOCode.Value = oMT.AEOCode
        ctMonitorType.Value = oMT.MonitorType
        txtLSCustomerCode.Value = oMT.LSCustomerCode
        txtLSCustomerName.Value = oMT.LSCustomerName
        txtCustomerToken.Value = oMT.CustomerToken
    End Sub

    ''' <summary>
    ''' The reverse of `ShowFrObj`, control by control. `FatherNo` is not set here; `DoSave` sets it
    ''' only for new records.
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
        'OLD -ship support
        oMT.DistributeNo = mtDistributeNo.Value
        oMT.GiftType = ctGiftType.Value
        oMT.WebSite = txtWebSite.Value
        oMT.SalesRate = nmSalesRate.Value
        oMT.Sales1Rate = nmSales1Rate.Value
        oMT.LicenseCode = txtLicenseCode.Value
        oMT.OrgCode = txtOrgCode.Value
        oMT.CheckCode = txtCheckCode.Value
        oMT.ContractCode = txtContractCode.Value
        oMT.ContractDate = dtContractDate.Value
        oMT.MTLastPersonNo = mtMTLastPersonNo.Value
        oMT.MTMKPersonNo = mtMTMKPersonNo.Value
        oMT.MTMKDate = dtMTMKDate.Value
        '20170102年修改客户资料
        oMT.MTLastDate = dtMTLastDate.Value
        oMT.ContractBeginDate = dtContractBeginDate.Value
        oMT.VATNote = chkVatNote.Value
        oMT.MTAppType = chkMTAppType.Value
        oMT.DefLocationNo = mtDefLocationNo.Value
        oMT.SectionNo = mtSectionNo.Value
        oMT.AffiliatedNo = mtAffiliatedNo.Value
        oMT.WHType = ctWHType.Value
        oMT.ObjPort = ctObjPort.Value
        oMT.CustomsTen = txtCustomsTen.Value
        oMT.QuarantineTen = txtQuarantineTen.Value
        oMT.TradeNations = txtTradeNations.Value
        oMT.AEOCode = txtAEOCode.Value
        oMT.MonitorType = ctMonitorType.Value
        oMT.LSCustomerCode = txtLSCustomerCode.Value
        oMT.LSCustomerName = txtLSCustomerName.Value
        oMT.CustomerToken = txtCustomerToken.Value
    End Sub
    Private Sub PrvCheck()
        '权限控制----------------------------------------------------------
        '修改权限
        PageChkPrvObject(1407, oMT)
        ' Both the object-level and form-level checks use permission id 1407. The object check
        ' receives `oMT` with whatever it holds at this point in the request.
        PageChkPrvForm(1407)
        ' Login parameter 1503 supplies a bitmask that decides which checkbox items under
        ' `chkObjTypeIdx` are locked.
        chkObjTypeIdx.LockItems = GetObjTypeLockItem(G_objService.LG_GetParaInt(1503))
        '不可更改档案编号
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(251)) <= 0 Then
            PageLockCtrl(txtObjectNo)
        End If
    End Sub
    ''' <summary>
    ''' Builds a comma-separated list of zero-based item positions whose bit is not set in
    ''' `lObjPrv`. Example: if constant group 49 is "0,1,3" and `lObjPrv`=5 (binary 101), item 1
    ''' (bit 0) is set and skipped. Item 2 (bit 1) gives 5 And 2 = 0, so "1" is added. Item 3 (bit
    ''' 3) gives 5 And 8 = 0, so "2" is added. The result is "1,2".
    ''' </summary>
    Private Function GetObjTypeLockItem(ByVal lObjPrv As Integer) As String
        Dim strCoultParam As String
        Dim i, lIndex As Integer
        Dim strResult As String = ""
        strCoultParam = G_objService.DB_ConstGetAll(False, 49)
        ' The list position `i` is 1-based. The stored value `lIndex` chooses the bit, so
        ' positions and bit numbers need not match.
        For i = 1 To G_objService.SB_SeperateGetCount(strCoultParam, ",")
            lIndex = G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(strCoultParam, i, ","))
            If (lObjPrv And 2 ^ lIndex) = 0 Then
                strResult = strResult & (i - 1).ToString & ","
            End If
        Next
        ' Removes the trailing comma. An empty list or a fully permitted mask returns an empty
        ' string.
        If strResult.Length > 0 Then
            strResult = Left(strResult, strResult.Length - 1)
        End If
        Return strResult
    End Function
    '------------20170107
    Private Function CheckObjectExist(ByVal strMainName As String) As Boolean
        Dim rs As ADODB.Recordset
        Dim bResult As Boolean
        rs = G_objService.DB_ExecSelectSQL("Select ObjectNo From MTObject Where ObjectNameC='" & G_objService.SB_FormatSQLString(strMainName) & "'", False)
        bResult = Not rs.EOF
        Return bResult
    End Function
    '自动日常关联客户联系人
    Private Sub SaveToContact()
        ' A contact is only made when the first contact slot has a name and the record has a
        ' number. Both conditions are evaluated, because `And` does not short-circuit.
        If oMT.LinkMan1.Length > 0 And oMT.ObjectNo.Length > 0 Then
            Dim rs As ADODB.Recordset
            rs = G_objService.DB_ExecSelectSQL("Select ContactNo From MTContact Where ObjectNo='" & G_objService.SB_FormatSQLString(oMT.ObjectNo) & "'")
            ' Only the first contact for a record is made automatically. If any contact row
            ' already exists for this number, nothing is added or updated.
            If rs.EOF Then
                Dim oContact As New AWSvcMain.MTContact
                oContact.SetService(G_objService)
                ' The contact number is the next index on `MTContact.ContactNo`. The name, phone,
                ' fax and e-mail are copied from the record's first contact slot.
                oContact.ContactNo = G_objService.SB_GetNextIndex("MTContact", "ContactNo")
                oContact.ContactNameC = oMT.LinkMan1
                oContact.WorkTel1 = oMT.Tel1
                oContact.FaxCode1 = oMT.Fax1
                oContact.EMail = oMT.EMail1
                oContact.ObjectNo = oMT.ObjectNo
                oContact.ValidFlag = 1
                oContact.DeleteFlag = 1
                oContact.SaveToDB()
            End If
            rs = Nothing
        End If
    End Sub
End Class

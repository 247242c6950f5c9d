Namespace Global.AWSysBase
    ''' <summary>
    ''' The system's enums. A name stands for the value its callers use it as; several names of one
    ''' meaning share a value.
    ''' </summary>
    Public Class SysConst

        ''' <summary>Numbers of the login parameters (SysServer.LG_GetParaStr): 100 the department, 101 the employee, 110 the warehouse.</summary>
        Public Const SysParaID_Br As Integer = 100
        Public Const SysParaID_Emp As Integer = 101
        Public Const OBJ_STATUS_NEW As Integer = 0
        Public Const OBJ_STATUS_LOADED As Integer = 1
        Public Const SysParaID_Cd As Integer = 110

        ''' <summary>
        ''' State of a record on a form (ViewState "VS_ObjStatus") and of a business object
        ''' (ObjStatus): 0 = new, not yet in the database; 1 = in the database (loaded or saved);
        ''' 2 = in the database and being edited.
        ''' The ewAfterSave* values tell PageAfterSaveInit whether a record was added (0) or
        ''' updated (1).
        ''' </summary>
        Public Enum SysObjStatusConstants
            sysStCreateNew = 0
            ModuleObjStatus_Create = 0
            objStatusNew = 0
            新增 = 0
            SysObjStatus_Init = 0
            New1 = 0
            stNew = 0
            SysObjStatusNew = 0
            NotAssigned = 0
            Loaded = 1
            objNone = 1
            objStatusEdit = 1
            sysStSearchLoad = 1
            SYS_OBJ_STATUS_LOAD = 1
            osoPrepare = 1
            enuEdit = 1
            SS_OPENED = 1
            SysObjStatus_Load = 1
            SysObjStatusView = 1
            STATUS_SYNCED = 1
            objStatus2Modify = 1
            SSME_Edit = 1
            OBJ_UPDATED = 1
            ObjStatus_BrowsePrv = 1
            SysNormalOnly = 1
            SysObjStatusDisplay = 1
            SysObjStatus_SavedToDB = 1
            OBJECTSTATUS_EXIST = 1
            SheetOldSaved = 1
            SB_ObjLoadedUnchanged = 1
            sbEdit = 1
            gc_lEditStatus = 1
            objStatusActive = 1
            修改 = 2
            SysObjStatus_Viewed = 1
            SysObjStatus_Edit = 1
            stEdit = 1
            SOS_Saved = 1
            ewObjStatusUpdate = 1
            ewAfterSaveAdd = 0
            ewAfterSaveUpdate = 1
            E_OS_NEW = 0
            E_OS_NEWBYLOAD = 1
            soChanged = 1
            S_OS_Z = 0
            S_OS_Read = 1
            NotLoad = 0
            NormalLoad = 1
            E_OBJSTATUS_OLD = 1
            Modify = 1
            Writedata = 1
            EditFromDB = 1
            STATUS_OLD = 1
            scsNew = 2
            SysObjStatusEdit = 1
            sysObjEmpty = 0
            sysObjAvail = 1
            wsConstsUpdated = 1
            SYS_OBJ_STAT_NORMAL = 1
            OSC_Loaded = 1
            Saved = 1
            C2_建立 = 0
            N7S_OBJ_READY = 1
            objOKNoEdit = 1
            Status_View = 0
            Status_Save = 1
            G_ObjDraft = 0
            Draft = 0
            syOSDraft = 0
            Read = 1
            DBReady = 1
            objSaved = 1
            G_ObjEdit = 1
            IsLoaded = 1
            SysObj_StatusUpdate = 1
            SysObjStatusConstants_EditObj = 1
            SysObj_Modify = 1
            SysOBJSTATUS_UPDATE = 1
            SaveOK = 1
            OBJ_SAVED = 1
            stsDBChanged = 1
            CST_Sys_ObjStatus_View = 1
            SysObjStatus_Norm = 1
            LB_STA_VIEW = 1
            gc_iOld = 1
            Normal = 1
            SysObjStatus_Loaded = 1
            DB_OBJSTATUS_NORMAL = 1
            EditMode = 1
            SB_OBJ_MODIFIED = 1
            CST_Sys_ObjStatus_New = 0
            [ReadOnly] = 1
            eSysSaveOK = 1
            SYS_OBJSTATUS_SAVED = 1
            New_Record = 0
            InputWrite = 0
            O_ModifyStatus = 1
            OStatusEdit = 1
            EditStatus = 1
            SysObjStatusLock = 1
            ssReadOnly = 1
            objLocked = 1
            SysObjStatus_Audited = 1
            OBJECT_PROCESSED = 1
            sysObjStatusAdd = 0
            Add = 0
            myAdd = 0
            ObjAdd = 0
            ssCreating = 0
            objNew = 0
            SB_STATUS_INIT = 0
            VS_OBJ_LOAD_FROM_DB = 1
            SysConst_VS_Exist = 1
            sysObjStatusReady = 1
            SA_ACT_LOCK = 1
            Exist = 1
            SysObjStatus_NewRec = 0
            ObjAddNew = 0
            NEW_VALUE = 0
            AWUS_ADD = 0
            EDIT_LookAdd = 0
            OBJ_NEW = 0
            SysObjStatus_Initial = 0
            OBJ_LOADING = 1
            SysObjStatus_Modify = 1
            SysObjStatusModify = 1
            OBJ_READY4EDIT = 1
            SysObjStatusSaved = 1
            SYS_OBJ_STATUS_INIT = 0
            SYS_OS_NEW = 0
            ObjLoadFromDB = 1
            SysObjStatus_Add = 0
            SysObjStatus_SaveForEdit = 1
            LG_EditStatus = 1
            LG_NewStatus = 0
            ToInit = 0
            IsLoad = 1
            SOS_NEW = 0
            ObjReadOnly = 1
            ossModify = 1
            STATUS_NOTCONSTRUCTION = 0
            STATUS_CONSTRUCTED = 1
            iBTN_DISPLAY_CHECKING = 1
            iBUTTON_FROMDISPLAY = 1
            SM_ObjStatusDataNew = 0
            SM_ObjStatusDataOld = 1
        End Enum

        ''' <summary>A saved record's form status (VS_ObjStatus) as some pages name it.</summary>
        Public Const ObjReadOnly As Integer = 1

        ''' <summary>Login parameters (SysServer.LG_GetParaStr) by name.</summary>
        Public Enum ParaStr
            ServerLoginPersonNo = 101
            ServerCompanyNo = 110
            ServerSectionNo = 111
            ServerDepartNo = 112
            ServerSmallDepartNo = 115
        End Enum

        Public Enum SvcReturnTypeConstants
            No = 101
        End Enum

        Public Class ConstValue
            Inherits Global.AWSysBase.ConstValue
        End Class

        ''' <summary>Statuses of an order (SvcOrderBill.StatusOrderBillType).</summary>
        Public Enum StatusOrderBillType
            Init = 0
            Accepted = 5
        End Enum

        ''' <summary>The order statuses the milestones of an order (SvcOrderNode) stand for.</summary>
        Public Enum SvcOrderStatusTypeConstants
            ostBillCreated = 0
            ostLoadRequest = 5
            ostCSCCreate = 30
            ostSctiConfirm = 50
            ostARCargoGet = 50
            ostUnLoadSure = 80
            ostMainPointMiles = 100
            ostConsigneeConfirm = 200
        End Enum

        ''' <summary>Order statuses: up to OptFinished (loaded on a car) its cargo items may change.</summary>
        Public Enum SysOrderBillTypeConstants
            OptFinished = 30
        End Enum

        ''' <summary>Statuses of a car bill (TrkCarBill.CarBillStatus).</summary>
        Public Enum TMSCarBillStatus
            NewBill = 1
            Dispatched = 5
            Loaded = 30
            OnTheWay = 50
            Exception = 80
            Arrived = 100
            Signed = 200
            ReceiptBack = 215
        End Enum

        Public Enum SysFieldKey
            f7004008 = 7004008
            f7004009 = 7004009
        End Enum

        ''' <summary>Input-check rules (SysInputChk) of pages.</summary>
        Public Enum SysFuncRightPara
            UserPara6 = 40006
        End Enum

        ''' <summary>Kinds of order (SvcOrderBill.OBLInnerType).</summary>
        Public Enum OrderQuoteBillType
            ORDER = 182
        End Enum

        Public Enum SysClassWholePartTypeConstants
            FULLSHIPING = 1101
        End Enum

        Public Enum SysAirSeaTypeticketConstants
            LAND_TRANSPORT = 40
        End Enum

        ''' <summary>
        ''' What a right on a form lets its holder do: 0 = the form is shown with all it offers.
        ''' </summary>
        Public Enum PrvFormOperatorConstants
            sysPrvShow = 0
            DeleteVisible = 0
            Prv_Select = 1
            PrvForm_FirstDoData = 1
            PrvFormOpOnlySelf = 2
        End Enum

        ''' <summary>Object types of PageChkPrvObject: 1000002 the order bill.</summary>
        Public Enum PrvObjectConstants
            PrvObjOrderBill = 1000002
        End Enum

        ''' <summary>Operations a right allows, as flags of a list's buttons (CtlListView.DoNewUpdate): 2 update/delete, as the picture lists take it away.</summary>
        Public Enum PrvOperatorConstants
            PrvOpAddNew = 2
        End Enum

        ''' <summary>Flags of a list's buttons (CtlListView.DoNewUpdate): 2 update/delete (as the picture lists take it away), 512 view only.</summary>
        Public Enum PageButtonConst
            FC_ADDNEW = 2
            FC_VIEW = 512
        End Enum

        ''' <summary>Numbers of the login parameters (SysServer.LG_GetParaStr).</summary>
        Public Enum LoginParas
            LG_EmNo = 101
        End Enum

        ''' <summary>Numbers of the login parameters, as the fee group pages name them: 100 the department, 101 the employee.</summary>
        Public Enum LoginParaConstants
            LOGIN_DEPARTMENT_NO = 100
            LOGIN_OWNER_NO = 101
        End Enum

        ''' <summary>Maintain types (SysMaintainType.MaintainType).</summary>
        Public Enum MaintainTypeConstants
            MT_Object = 7
            MT_Person = 1
            mtObject = 7
            MTSectionNo = 401
            MTProfitCenter = 402
            sysSysUser = 600
            sysSysGroup = 601
            sysSysModule = 602
            sysSysDepart = 603
            sysCustGroup = 604
            sysService = 605
            sysCustSaler = 606
            sysIncome = 607
            sysReportItem = 608
            sysIncomeCount = 609
            sysTranNature = 610
            sysTaskType = 611
            sysFeeCalc = 612
            sysChargeItem = 613
            sysFeeItem = 614
            sysRptGrpFee = 615
            sysImpVessel = 616
            sysEdiCarrier = 617
            sysEdiPort = 618
            sysEdiMessage = 619
            sysEdiAttchCode = 620
            sysEdiTransMode = 621
            sysEdiChgPayMode = 622
            sysEdiGoodsType = 623
            sysLicContainerType = 624
            sysLicFeeType = 625
            sysLicVehicleType = 626
            sysLicOperateType = 627
            sysNewWeb = 628
            sysWeightUnit = 629
            sysRoadVehicle = 630
            sysAIYFlowType = 631
            sysAIYAuditCompany = 632
            sysAIYUserway = 633
            sysCntrVolume = 634
            MT_REPAIRITEM = 500
            AWCM_MT_WAREHOUSE = 503
            MTFeeGroup_TYPE = 700
            MTClass_FeeGroup = 700
            CostCenter = 402
        End Enum

        ''' <summary>Constant lists read by CO_ConvertToString (SysConst.ConstTypeID).</summary>
        Public Enum AllConstants
            ConstSQLOperator = 7
        End Enum

        ''' <summary>ValidFlag of a record: 1 valid.</summary>
        Public Enum SysValidFlagConstants
            N7S_VALID = 1
        End Enum

        ''' <summary>DeleteFlag of a record: 1 not deleted (a new record starts so).</summary>
        Public Enum SysDeleteFlagConstants
            N7S_NOT_DELETE = 1
        End Enum

        ''' <summary>Login parameters (SysServer.LG_GetParaStr) by name: 101 the employee.</summary>
        Public Enum SysParaVC
            LoginInPersonNo = 101
        End Enum

        ''' <summary>Flow-number rules (SysFlowNo.FlowNoIndex) of the system module: SysMgr numbers the carrier lines (MTLiner).</summary>
        Public Enum SysModuleNo
            SysMgr = 15000
        End Enum

        ''' <summary>Kinds of record whose rights PageChkPrvObject checks.</summary>
        Public Enum SysMgrObjectConstants
            ContainerType = 15000
        End Enum

        ''' <summary>Which part of a record's rights PageChkPrvObject checks: 0 the data.</summary>
        Public Enum SecrityPartConstants
            SB_SCT_DATAOK = 0
        End Enum

        ''' <summary>Numbers of the login parameters (SysServer.LG_GetParaStr): 101 the employee, 111 the section.</summary>
        Public Enum SysParaConstants
            LoginUserNo = 101
            LG_CURRENT_PERSONNO = 101
            LG_CURRENT_SECTIONNO = 111
            UserName = 101
            StompMask = 116
            CurGUserNo = 101
            CurGUserDep = 100
            SysPara_SysUserNo = 101
            SysPara_SysUserDept = 100
        End Enum

        ''' <summary>Login values (SysServer.LG_GetParaStr indexes).</summary>
        Public Enum GlobeParaConst
            GPC_DEPARTMENTID = 100
            GPC_PERSONID = 101
            GPC_WAREHOUSENO = 110
        End Enum

        ''' <summary>Kinds of fee group (MTFeeGroup.FeeGroupType).</summary>
        Public Enum FeeGroupTypeConst
            DiffFeeGroup_OUT = 2
        End Enum

        ''' <summary>How a warehouse bill is paid (constant type 9002405).</summary>
        Public Enum PayModeConst
            PAY_PREPAID = 0
        End Enum

        ''' <summary>The kind of document a fee page works on (its FromType): an order, a receipt, an issue, its review or pre-issue; ShareType_None nothing given, TabShare_Truckcar_Bill a car bill, Domestic a truck order.</summary>
        Public Enum SvcTabShareTypeConstants
            ShareType_None = 0
            Svc_OrderBill = 1
            TabShare_Order_Bill = 1
            Svc_ShareIn = 2
            Svc_ShareOut = 3
            Svc_ShareOutReview = 4
            Svc_ShareOutPre = 5
            TabShare_Truckcar_Bill = 6
            Domestic = 10
        End Enum

        ''' <summary>Receipt or payment of a fee (SvcOrderFee.AccountType, constant type 9002512): an income is a receipt, an outcome a payment.</summary>
        Public Enum SvcAccountTypeConstants
            Svc_Receipt = 0
            Account_Income = 0
            Svc_Payment = 1
            Account_Outcome = 1
        End Enum

        ''' <summary>The side of a fee (CreditDebitType, constant type 9000700): 1 receivable, 0 payable. The truck fee
        ''' grids name the receivable side Credit_Balance (it makes an income).</summary>
        Public Enum SvcCreditDebitConstants
            Svc_CDCredit = 0
            Debit_Balance = 0
            Svc_CDDebit = 1
            Credit_Balance = 1
        End Enum

        ''' <summary>A business object's state (ObjStatus) as the fee grids test it: 0 new.</summary>
        Public Enum EnumObjStatus
            Obj_Is_New = 0
        End Enum

        ''' <summary>A business object's state (ObjStatus): ST_None (0) not yet in the database.</summary>
        Public Enum EditStatus
            ST_None = 0
        End Enum

        ''' <summary>Flow-number rules (SysFlowNo.FlowNoIndex): 14 the vouchers.</summary>
        Public Enum SysFlowNoConstants
            VoucherCode = 14
        End Enum

        ''' <summary>Currencies (constant type 61): 1 USD.</summary>
        Public Enum SysBaseCurrConstants
            CurrUSD = 1
        End Enum

        ''' <summary>Tab sets (CtlTabExt.FormPageIndex): 70200 the fees of a voucher.</summary>
        Public Enum CtlTabExtFormPageIndex
            CRM_Account_RecDetail = 70200
        End Enum

    End Class

    ''' <summary>Values of yes/no constants and of the fee lock of an order (SvcOrderBill.LockFeeFlag).</summary>
    Public Class ConstValue
        Public Const ConstValueTrue As Integer = 1
        Public Enum LockFeeFlagFlag
            UnLocked = 0
            IsLocked = 1
        End Enum
    End Class

    ''' <summary>Tab sets of the pages (CtlTabExt.FormPageIndex, SysFormPage.FormPageIndex).</summary>
    Public Enum SysFormIndexConstants
        MT_WORKER_GROUP = 95001
    End Enum

    ''' <summary>Captions of the pages' buttons (SysCaption.CaptionIndex).</summary>
    Public Enum SysFieldName
        SB_SAVE = 7004008
        SF_BTN_SAVE_TITLE = 7004009
    End Enum

    ''' <summary>Input checks of the pages (SysInputChk.InputChkIdx).</summary>
    Public Enum SysChkPointConst
        LG_MT_WORKERGROUP_INSERT = 9510
    End Enum

    ''' <summary>Object types and forms of the privilege checks; OPR_NONE (0) checks none.</summary>
    Public Enum SysOprConstants
        OPR_NONE = 0
    End Enum

    ''' <summary>System values (SystemSet.SetIndex) by name: 21500 the default owner (customer) of a new order.</summary>
    Public Enum SysIDConstants
        SysOwnerNoIDX = 21500
    End Enum

    ''' <summary>Tab sets (CtlTabExt.FormPageIndex) and input checks (SysInputChk.InputChkIdx) of the stock pages.</summary>
    Public Enum FormPageIdxConst
        WMSInMainRec = 140000
        InStkInMainRec = 140001
    End Enum

    ''' <summary>Object classes of the records; a page may use one as its input checks (SysInputChk.InputChkIdx).</summary>
    Public Enum SysObjClassConstants
        SysObjClass_CRMContacts = 45030
    End Enum
End Namespace

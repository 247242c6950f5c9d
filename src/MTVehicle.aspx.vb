' Edits a single vehicle record through a web form, keyed by the MainKey request value. Page_Load
' connects oMT to the shared service and reads the request parameters. On the first request it
' either loads the existing record or prepares a new one with a generated number, then copies the
' object into the controls through ShowFrObj. On save, DoSave reloads the record when a key is
' present, overlays the form values through SaveToObj and writes it back; with no key it inserts
' the record and reinitialises the page around the new number.
Option Explicit On
Partial Public Class MTVehicle
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' The page object is rebuilt on every request, so this instance starts empty each time, and
    ''' DoSave must reload it before saving over an existing record.
    ''' </summary>
    Public oMT As New AWSvcMain.MTVehicle
    Public lMaintainType As AWSysBase.SysConst.MaintainTypeConstants
    Public lSubLevel As Integer
    Public strVehicleNo As String
    Public lMainKey As String
    Public lOrderType As Integer

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strKey As String
        ' This runs before any load, save or privilege check on oMT, so those calls all see the
        ' service.
        oMT.SetService(G_objService)
        ' A blank MainKey means create mode; any other value is the vehicle number to edit.
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        lMainKey = strKey
        lMaintainType = CType(CInt(G_objService.SB_MyVal(Request("MTType"))), AWSysBase.SysConst.MaintainTypeConstants)
        lSubLevel = CInt(G_objService.SB_MyVal(Request("SubLevel")))
        lOrderType = CInt(G_objService.SB_MyVal(Request("OrderType")))
        ' On a postback the whole method exits further down, so posted control values are left
        ' alone and saving happens only in BtnSave_ServerClick.
        If Not IsPostBack Then
            If strKey.Length > 0 Then
                ' If the load fails, the error is appended to m_strErrorMsg and written straight
                ' into the response, and control still falls through to the tab and caption setup
                ' below.
                If oMT.LoadFromDB(strKey) Then
                    txtVehicleNo.Locked = True

                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                ' Proposes a number from the VehicleNo column of MTVehicle; the number box stays
                ' unlocked, so the user can change it before the first save.
                oMT.VehicleNo = G_objService.SB_GetNextIndex("MTVehicle", "VehicleNo", "", "V001")
                oMT.ValidFlag = 1                    ''默认有有效
                ShowFrObj()
                ' Create mode returns here, so the tab, sub-level and button captions below are
                ' skipped for a new vehicle; the privilege check still runs.
                PrvCheck()
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        ' Only reached on the first request for an existing key, because create mode and postbacks
        ' leave the method earlier.
        m_lInputChkIdx = 50104
        CtlTabExt1.FormPageIndex = 8000002
        ' The tab control receives the license code of the record that was just loaded.
        CtlTabExt1.TabPara(0) = oMT.LicenseCode
        ' Any nonzero SubLevel collapses to 1, so a request with SubLevel=3 sets oMT.SubLevel to
        ' 1.
        If lSubLevel = 0 Then
            oMT.SubLevel = 0
        Else
            oMT.SubLevel = 1
        End If
        If strKey.Length > 0 Then
            txtVehicleNo.Locked = True
        End If
        ' Runs after ShowFrObj, so the privilege check sees the loaded values.
        PrvCheck()
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' MainKey is read from the request again rather than from the page fields, so the edit or
    ''' insert choice follows the URL of the posting page.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strKey As String
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        If strKey.Length > 0 Then
            ' Reloading first keeps any stored properties that the form does not map; SaveToObj
            ' then overwrites only the mapped ones.
            If oMT.LoadFromDB(strKey) Then
                SaveToObj()
                If oMT.SaveToDB() Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.wsConstsUpdated
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If

            Else
                ' The key is included in the message so a failed reload can be traced to the
                ' record.
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & Convert.ToString(strKey)
            End If
        Else
            ' In create mode nothing is loaded, so the new record holds only the form values,
            ' including whatever number is in txtVehicleNo.
            SaveToObj()
            If oMT.SaveToDB() Then
                ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.wsConstsUpdated
                ' Keeps the inserted number in ViewState for later requests on this page.
                ViewState("VS_IDKey") = oMT.VehicleNo

                ' Passes the new number to the base page's after-save setup, then locks the number
                ' box so the key cannot change once the record exists.
                PageAfterSaveInit(oMT.VehicleNo, "", 0)
                txtVehicleNo.Locked = True
            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If

        End If
    End Function

    ''' <summary>
    ''' Copies each property into its control; decimal measures go through CDbl for the numeric
    ''' controls, while tyre and axle counts and text values are assigned directly.
    ''' </summary>
    Private Sub ShowFrObj()
        txtVehicleNo.Value = oMT.VehicleNo
        ctValidFlag.Value = oMT.ValidFlag
        txtVehicleNameC.Value = oMT.VehicleNameC
        txtVehicleNameE.Value = oMT.VehicleNameE
        txtRemberCode.Value = oMT.RemberCode
        txtNote.Value = oMT.Note
        mtDeptartmentNo.Value = oMT.DepartmentNo
        txtLicenseCode.Value = oMT.LicenseCode
        dtBuyDate.Value = oMT.BuyDate
        ctStatusVehicle.Value = oMT.StatusVehicle
        txtModelName.Value = oMT.ModelName
        txtMakeCompany.Value = oMT.MakeCompany
        txtVehicleBarCode.Value = oMT.VehicleBarCode
        ctVehicleSubType.Value = oMT.VehicleSubType
        txtVehicleBrand.Value = oMT.VehicleBrand
        txtVehicleCode.Value = oMT.VehicleCode

        txtEngineType.Value = oMT.EngineType
        nmEnginerPower.Value = CDbl(oMT.EnginePower)
        ctRedirectorType.Value = oMT.RedirectorType
        nmTractionWt.Value = CDbl(oMT.TractionWt)
        txtQualification.Value = oMT.Qualification
        nmWheelBase.Value = CDbl(oMT.WheelBase)
        nmAxlesCount.Value = oMT.AxlesCount
        nmTurnRdius.Value = CDbl(oMT.TurnRadius)
        nmFrontGauge.Value = CDbl(oMT.FrontGauge)
        nmLiftHeight.Value = CDbl(oMT.LiftHeight)
        nmRearTrck.Value = CDbl(oMT.RearTrck)
        nmLiftWeight.Value = CDbl(oMT.LiftWeight)
        nmVehiWidth.Value = CDbl(oMT.VehiWidth)
        nmVehiHeight.Value = CDbl(oMT.VehiHeight)
        mtUseSectionNo.Value = oMT.UseSectionNo
        dtProductDate.Value = oMT.ProductDate
        dtIssueDate.Value = oMT.IssueDate
        dtExaminedDate.Value = oMT.ExaminedDate
        dtExaminedNextDate.Value = oMT.ExaminedNextDate
        ctVehicleType.Value = oMT.VehicleType
        txtUnderCode.Value = oMT.UnderCode
        txtEngineCode.Value = oMT.EngineCode
        txtDriveName.Value = oMT.DriveName
        ctFuelType.Value = oMT.FuelType
        txtRedirectorPos.Value = oMT.RedirectorPos
        nmTotalPrice.Value = CDbl(oMT.TotalPrice)
        ctColorType.Value = oMT.ColorType
        nmTotalKgs.Value = CDbl(oMT.TotalKgs)
        nmMaxLoadWt.Value = CDbl(oMT.MaxLoadWt)
        nmEmptyWt.Value = CDbl(oMT.EmptyWt)
        nmVehiLength.Value = CDbl(oMT.VehiLength)
        nmFrontTyreCount.Value = oMT.FrontTyreCount
        txtFrontTyreSpec.Value = oMT.FrontTyreSpec
        nmMiddleTyreCount.Value = oMT.MiddleTyreCount
        txtMiddleTyreSpec.Value = oMT.MiddleTyreSpec
        nmBackTyreCount.Value = oMT.BackTyreCount
        txtBackTyreSpec.Value = oMT.BackTyreSpec
        nmOilPerKM.Value = CDbl(oMT.OilPerKM)
        dtSecMTDate.Value = oMT.SecMTDate
        dtSecMTOverDate.Value = oMT.SecMTOverDate
        txtInSureCorpNo.Value = oMT.InSureCorpNo
        ctInSureCode.Value = oMT.InSureCode
        dtInSureDate.Value = oMT.InSureDate
    End Sub
    ''' <summary>
    ''' Reverses ShowFrObj field by field. CDec and CInt raise an error on a non-numeric value, and
    ''' CInt rounds halves to even, so a tyre count of 2.5 is stored as 2.
    ''' </summary>
    Private Sub SaveToObj()
        oMT.VehicleNo = txtVehicleNo.Value
        oMT.ValidFlag = ctValidFlag.Value
        oMT.VehicleNameC = txtVehicleNameC.Value
        oMT.VehicleNameE = txtVehicleNameE.Value
        oMT.RemberCode = txtRemberCode.Value
        oMT.Note = txtNote.Value
        oMT.DepartmentNo = mtDeptartmentNo.Value
        oMT.LicenseCode = txtLicenseCode.Value
        oMT.BuyDate = dtBuyDate.Value
        oMT.StatusVehicle = ctStatusVehicle.Value
        oMT.ModelName = txtModelName.Value
        oMT.MakeCompany = txtMakeCompany.Value
        oMT.VehicleType = ctVehicleType.Value
        oMT.UnderCode = txtUnderCode.Value
        oMT.EngineCode = txtEngineCode.Value
        oMT.DriveName = txtDriveName.Value
        oMT.FuelType = ctFuelType.Value
        oMT.RedirectorPos = txtRedirectorPos.Value
        oMT.TotalPrice = CDec(nmTotalPrice.Value)
        oMT.ColorType = ctColorType.Value
        oMT.TotalKgs = CDec(nmTotalKgs.Value)
        oMT.MaxLoadWt = CDec(nmMaxLoadWt.Value)
        oMT.EmptyWt = CDec(nmEmptyWt.Value)
        oMT.VehiLength = CDec(nmVehiLength.Value)
        oMT.FrontTyreCount = CInt(nmFrontTyreCount.Value)
        oMT.FrontTyreSpec = txtFrontTyreSpec.Value
        oMT.MiddleTyreCount = CInt(nmMiddleTyreCount.Value)
        oMT.MiddleTyreSpec = txtMiddleTyreSpec.Value
        oMT.BackTyreCount = CInt(nmBackTyreCount.Value)
        oMT.BackTyreSpec = txtBackTyreSpec.Value
        oMT.OilPerKM = CDec(nmOilPerKM.Value)
        oMT.SecMTDate = dtSecMTDate.Value
        oMT.SecMTOverDate = dtSecMTOverDate.Value
        oMT.InSureCorpNo = txtInSureCorpNo.Value
        oMT.InSureCode = ctInSureCode.Value
        oMT.InSureDate = dtInSureDate.Value
        oMT.VehicleBarCode = txtVehicleBarCode.Value
        oMT.VehicleSubType = ctVehicleSubType.Value
        oMT.VehicleBrand = txtVehicleBrand.Value
        oMT.VehicleCode = txtVehicleCode.Value
        oMT.EngineType = txtEngineType.Value
        oMT.EnginePower = CDec(nmEnginerPower.Value)
        oMT.RedirectorType = ctRedirectorType.Value
        oMT.TractionWt = CDec(nmTractionWt.Value)
        oMT.Qualification = txtQualification.Value
        oMT.WheelBase = CDec(nmWheelBase.Value)
        oMT.AxlesCount = CInt(nmAxlesCount.Value)
        oMT.TurnRadius = CDec(nmTurnRdius.Value)
        oMT.FrontGauge = CDec(nmFrontGauge.Value)
        oMT.LiftHeight = CDec(nmLiftHeight.Value)
        oMT.RearTrck = CDec(nmRearTrck.Value)
        oMT.LiftWeight = CDec(nmLiftWeight.Value)
        oMT.VehiWidth = CDec(nmVehiWidth.Value)
        oMT.VehiHeight = CDec(nmVehiHeight.Value)
        oMT.UseSectionNo = mtUseSectionNo.Value
        oMT.ProductDate = dtProductDate.Value
        oMT.IssueDate = dtIssueDate.Value
        oMT.ExaminedDate = dtExaminedDate.Value
        oMT.ExaminedNextDate = dtExaminedNextDate.Value
    End Sub
    ''' <summary>
    ''' The same code 1604 is used for both checks, and the object check runs first against oMT as
    ''' it is currently filled.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(1604, oMT)
        PageChkPrvForm(1604)
    End Sub



End Class

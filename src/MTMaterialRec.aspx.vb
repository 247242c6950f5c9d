' Edits one material record together with its package record on a web form, for both creating and
' updating. On first load Page_Load either loads the material named by the MainKey request item
' and then its package, or fills defaults for a new record; ShowFrObj copies both objects into the
' controls. BtnSave_ServerClick runs after Page_Load on a postback, reads strKey again, copies the
' controls back with SaveToObj and saves both objects. SaveToObj never assigns the material's
' WMSPackageID, so the package link always comes from the material row as loaded from the
' database. PrvCheck applies permission checks and material-type item locks on every request.
Imports AWSysBase
Imports System.Web.UI
Imports AWWebSvrCtl.CustomControls.CtlPageControl
Imports System.Web
Imports Tatium.AWWMSMain
Public Class MTMaterialRec
    Inherits AWWebSvrCtl.SysPageBase

    Public oWMSMTPackage As New WMSMTPackage
    Public oMTMaterial As New MTMaterial
    ''' <summary>
    ''' Trimmed MainKey from the request, read again on every request including postbacks; an empty
    ''' value selects the new-record path in both Page_Load and BtnSave_ServerClick.
    ''' </summary>
    Public strKey As String
    ''' <summary>
    ''' Starts at -1 and is set to 1 only in the new-record branch of the first load; nothing else
    ''' in this class changes it.
    ''' </summary>
    Public lOK As Integer = -1 '-2表示绑定关系类型没有值

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oMTMaterial.SetService(G_objService)
        oWMSMTPackage.SetService(G_objService)


        strKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        If IsPostBack = False Then

            If strKey.Length > 0 Then
                If oMTMaterial.LoadFromDB(strKey) = True Then
                    ' The material is shown even when its package does not load.
                    oWMSMTPackage.LoadFromDB(oMTMaterial.WMSPackageID)
                    ShowFrObj()

                Else
                    m_strErrorMsg = "Load Data Error!" + oMTMaterial.ErrorMessage
                    Response.Write(oMTMaterial.ErrorMessage)
                End If
            Else
                ' ShowFrObj runs before the defaults below, so each default replaces whatever the
                ' empty object wrote into that control.
                ShowFrObj()
                ' Proposes the next MaterialNo from table MTMaterial, passing "000001" as the last
                ' argument.
                txtMaterialNo.Value = G_objService.SB_GetNextIndex("MTMaterial", "MaterialNo", "", "000001") '物料编号
                ctTolWtType.Value = E_TolWtType.Q
                nmWTCount.Value = 1
                mtPackageStyle.Value = "KG"
                txtSBUName.Value = "包"
                nmMinCount.Value = 25
                lOK = 1

            End If
        Else


        End If

        ' Runs on postbacks too, so an existing material's barcode stays read-only even when its
        ' stored barcode is empty.
        If strKey.Length > 0 Then txtMaterialBarCode.Locked = ObjFieldLock.Locked

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' Each AttEvents string is "event|handler"; changes to width, height or length fire the
        ' client-side OnCheckAmount.
        nmWidCount.AttEvents = "onkeyup|OnCheckAmount()"
        nmHeiCount.AttEvents = "onkeyup|OnCheckAmount()"
        nmLenCount.AttEvents = "onkeyup|OnCheckAmount()"

        ctTolWtType.AttEvents = "onchange|DoOnChange()"


        ' Selects input-validation set 50017 for the base page.
        m_lInputChkIdx = 50017 '输入验证 

        CtlTabExt1.FormPageIndex = E_Modulus.PageC3002
        CtlTabExt1.TabPara(0) = strKey 'MainKey
        CtlTabExt1.TabPara(1) = oMTMaterial.MaterialNo 'MainNo
        CtlTabExt1.TabPara(2) = oMTMaterial.CargoStyleNo 'CargoStyleNo

        CtlTabExt1.TabPara(3) = oMTMaterial.CargoCodeNo 'CargoCodeNo

        ' Runs last on every request, after the controls and tab parameters are set.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        If strKey.Length > 0 Then
            ' The material is reloaded so its stored WMSPackageID decides which package row is
            ' updated.
            If oMTMaterial.LoadFromDB(strKey) = True Then
                '保存物料信息
                oWMSMTPackage.WMSPackageID = oMTMaterial.WMSPackageID
                ' When the package does not load, the form's values are saved as a new package.
                oWMSMTPackage.LoadFromDB(oMTMaterial.WMSPackageID) '找不到就增加新的包装信息数据
                SaveToObj()

                ' VB's And evaluates both operands, so the package is saved even when the material
                ' save returns False; only the material's error text is reported.
                If oMTMaterial.SaveToDB() And oWMSMTPackage.SaveToDB() Then
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.Modify

                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(oMTMaterial.ObjStatus) + "Save Data Error!" + oMTMaterial.ErrorMessage

                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oMTMaterial.ErrorMessage + "Key=" + strKey

            End If
        Else
            ' Form values are copied first so the barcode check below sees the entered barcode.
            SaveToObj()

            ' Any stored row with the same barcode stops the insert before anything is saved; an
            ' empty barcode is looked up as well and is refused when a stored row has an empty
            ' barcode.
            If GetBizType(oMTMaterial.MaterialBarCode).Length > 0 Then
                Response.Write("<script>alert('该商品条形码已存在')</script>")
                Exit Sub
            End If
            '物料增时保存物料信息
            If oMTMaterial.SaveToDB() Then

                ' Reload by MaterialNo to pick up the WMSPackageID held by the newly saved row.
                If oMTMaterial.LoadFromDB(oMTMaterial.MaterialNo) Then
                    oWMSMTPackage.WMSPackageID = oMTMaterial.WMSPackageID
                    If oWMSMTPackage.LoadFromDB(oMTMaterial.WMSPackageID) = True Then '找不到就增加新的包装信息数据
                        SaveToObj()
                    End If
                    If oMTMaterial.SaveToDB() And oWMSMTPackage.SaveToDB() Then
                        Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.Modify
                    Else
                        m_strErrorMsg = "objStatus=" + Convert.ToString(oMTMaterial.ObjStatus) + "Save Data Error!" + oMTMaterial.ErrorMessage
                    End If
                Else
                    m_strErrorMsg = "Save Data But Load Error!" + oMTMaterial.ErrorMessage + "Key=" + strKey

                End If

                ' Reached whenever the first material save succeeded, whatever the result of the
                ' second save.
                MyBase.PageAfterSaveInit(oMTMaterial.MaterialNo, "", 0)



            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the controls from oMTMaterial, then from oWMSMTPackage only when the material has a
    ''' package id above zero; material number and barcode become read-only once they hold a value.
    ''' </summary>
    Private Sub ShowFrObj()
        '注意只能显示，不能修改
        txtMaterialNo.Value = oMTMaterial.MaterialNo
        If txtMaterialNo.Value <> "" Then txtMaterialNo.Locked = ObjFieldLock.Locked
        txtMaterialNameC.Value = oMTMaterial.MaterialNameC
        txtMaterialNameE.Value = oMTMaterial.MaterialNameE
        txtRemberCode.Value = oMTMaterial.RemberCode
        ctUnitType.Value = oMTMaterial.UnitType
        nmUnitPrice.Value = oMTMaterial.UnitPrice
        txtStyleName.Value = oMTMaterial.StyleName
        ctValidFlag.Value = oMTMaterial.ValidFlag
        txtNote.Value = oMTMaterial.Note

        txtStandarCode.Value = oMTMaterial.StandarCode
        txtBuyerCode.Value = oMTMaterial.BuyerCode
        txtVendorCode.Value = oMTMaterial.VendorCode
        txtTraderCode.Value = oMTMaterial.TraderCode
        nmAlertMax.Value = oMTMaterial.AlertMax
        nmAlertMin.Value = oMTMaterial.AlertMin

        txtMaterialBarCode.Value = oMTMaterial.MaterialBarCode
        If txtMaterialBarCode.Value <> "" Then txtMaterialBarCode.Locked = ObjFieldLock.Locked

        txtLableName.Value = oMTMaterial.LableName
        chMaterialType.Value = oMTMaterial.MaterialType
        nmKeepDay.Value = oMTMaterial.KeepDay
        nmKeepTempliture.Value = oMTMaterial.KeepTempliture
        ctMixPackageType.Value = oMTMaterial.MixPackageType

        mtCustomerNo.Value = oMTMaterial.CustomerNo
        txtCargoCodeNo.Value = oMTMaterial.CargoCodeNo
        txtCargoStyleNo.Value = oMTMaterial.CargoStyleNo
        nmPCSPerPallet.Value = oMTMaterial.PCSPerPallet
        nmPriceBuy.Value = oMTMaterial.PriceBuy
        nmPriceSale.Value = oMTMaterial.PriceSale
        ctSubLevel.Value = oMTMaterial.SubLevel
        nmOrderIndex.Value = oMTMaterial.OrderIndex
        ctTolWtType.Value = oMTMaterial.TolWtType
        ctMixPkgFlag.Value = oMTMaterial.MixPkgFlag
        ctSeriBarCodeFlag.Value = oMTMaterial.SeriBarCodeFlag
        ctCustomType.Value = oMTMaterial.CustomType
        txtMatLocationNo.Value = oMTMaterial.MatLocationNo
        txtBUName.Value = oMTMaterial.BUName
        txtSBUName.Value = oMTMaterial.SBUName
        mtSectionNo.Value = oMTMaterial.SectionNo
        nmDensity.Value = oMTMaterial.Density

        txtCASCode.Value = oMTMaterial.CASCode
        ctBizType.Value = oMTMaterial.BizType
        ctRiskManagement.Value = oMTMaterial.RiskManagement
        txtTranceCondition.Value = oMTMaterial.TranceCondition
        ctDangerDocIndex.Value = oMTMaterial.DangerDocIndex
        txtUNNO.Value = oMTMaterial.UNCode
        txtMatHSCode.Value = oMTMaterial.MatHSCode
        mtMatCountryNo.Value = oMTMaterial.MatCountryNo
        nmAlertPickMax.Value = oMTMaterial.AlertPickMax
        nmAlertPickMin.Value = oMTMaterial.AlertPickMin
        mtFatherNo.Value = oMTMaterial.FatherNo
        txtCargoDesc.Value = oMTMaterial.CargoDesc
        If oMTMaterial.WMSPackageID > 0 Then
            mtPackageStyle.Value = oWMSMTPackage.PackageStyle
            mtMaterialNo.Value = oWMSMTPackage.MaterialNo
            txtPackageNameC.Value = oWMSMTPackage.PackageNameC
            txtPackageNameE.Value = oWMSMTPackage.PackageNameE
            ctValidFlag.Value = oWMSMTPackage.ValidFlag
            ctWholeFlag.Value = oWMSMTPackage.WholeFlag
            nmMinCount.Value = oWMSMTPackage.MinCount
            nmPalletCount.Value = oWMSMTPackage.PalletCount
            nmWTCount.Value = oWMSMTPackage.WTCount
            nmWidCount.Value = oWMSMTPackage.WidCount
            nmHeiCount.Value = oWMSMTPackage.HeiCount
            nmLenCount.Value = oWMSMTPackage.LenCount
            txtPackageColor.Value = oWMSMTPackage.PackageColor
            ctPickFlag.Value = oWMSMTPackage.PickFlag
            nmUnitPrice1.Value = oWMSMTPackage.UnitPrice
            nmVOLCount.Value = oWMSMTPackage.VOLCount
            nmNetWTCount.Value = oWMSMTPackage.NetWTCount
        End If
    End Sub
    ''' <summary>
    ''' Copies every editable control into oMTMaterial and oWMSMTPackage; several package fields
    ''' (RemberCode, ValidFlag, Note, StandarCode) reuse the material's controls.
    ''' </summary>
    Private Sub SaveToObj()
        oMTMaterial.MaterialNo = txtMaterialNo.Value
        oMTMaterial.MaterialNameC = txtMaterialNameC.Value
        oMTMaterial.MaterialNameE = txtMaterialNameE.Value
        oMTMaterial.RemberCode = txtRemberCode.Value
        oMTMaterial.UnitType = ctUnitType.Value
        oMTMaterial.UnitPrice = nmUnitPrice.Value
        oMTMaterial.StyleName = txtStyleName.Value
        oMTMaterial.ValidFlag = ctValidFlag.Value
        oMTMaterial.Note = txtNote.Value

        oMTMaterial.StandarCode = txtStandarCode.Value
        oMTMaterial.BuyerCode = txtBuyerCode.Value
        oMTMaterial.VendorCode = txtVendorCode.Value
        oMTMaterial.TraderCode = txtTraderCode.Value
        oMTMaterial.AlertMax = nmAlertMax.Value
        oMTMaterial.AlertMin = nmAlertMin.Value

        oMTMaterial.MaterialBarCode = txtMaterialBarCode.Value
        oMTMaterial.LableName = txtLableName.Value
        oMTMaterial.MaterialType = chMaterialType.Value
        oMTMaterial.KeepDay = nmKeepDay.Value
        oMTMaterial.KeepTempliture = nmKeepTempliture.Value

        oMTMaterial.MixPackageType = ctMixPackageType.Value
        oMTMaterial.CustomerNo = mtCustomerNo.Value
        oMTMaterial.CargoCodeNo = txtCargoCodeNo.Value
        oMTMaterial.CargoStyleNo = txtCargoStyleNo.Value
        oMTMaterial.PCSPerPallet = nmPCSPerPallet.Value
        oMTMaterial.PriceBuy = nmPriceBuy.Value
        oMTMaterial.PriceSale = nmPriceSale.Value
        oMTMaterial.SubLevel = ctSubLevel.Value
        oMTMaterial.OrderIndex = nmOrderIndex.Value
        oMTMaterial.TolWtType = ctTolWtType.Value
        oMTMaterial.MixPkgFlag = ctMixPkgFlag.Value
        oMTMaterial.SeriBarCodeFlag = ctSeriBarCodeFlag.Value
        oMTMaterial.CustomType = ctCustomType.Value

        oMTMaterial.BUName = txtBUName.Value
        oMTMaterial.SBUName = txtSBUName.Value
        oMTMaterial.SectionNo = mtSectionNo.Value
        oMTMaterial.Density = nmDensity.Value

        oMTMaterial.CASCode = txtCASCode.Value
        oMTMaterial.BizType = ctBizType.Value
        oMTMaterial.RiskManagement = ctRiskManagement.Value
        oMTMaterial.TranceCondition = txtTranceCondition.Value
        oMTMaterial.DangerDocIndex = ctDangerDocIndex.Value
        oMTMaterial.UNCode = txtUNNO.Value
        oMTMaterial.MatHSCode = txtMatHSCode.Value
        oMTMaterial.MatLocationNo = txtMatLocationNo.Value
        oMTMaterial.AlertPickMax = nmAlertPickMax.Value
        oMTMaterial.AlertPickMin = nmAlertPickMin.Value
        oMTMaterial.FatherNo = mtFatherNo.Value

        oMTMaterial.MatCountryNo = mtMatCountryNo.Value


        '注意不要同时修改WMSPackageID
        oWMSMTPackage.PackageStyle = mtPackageStyle.Value

        ' The package is tied to the material through the material number just copied from the
        ' form.
        oWMSMTPackage.MaterialNo = oMTMaterial.MaterialNo
        oWMSMTPackage.PackageNameC = txtPackageNameC.Value
        oWMSMTPackage.PackageNameE = txtPackageNameE.Value
        oWMSMTPackage.RemberCode = txtRemberCode.Value
        oWMSMTPackage.ValidFlag = ctValidFlag.Value
        oWMSMTPackage.Note = txtNote.Value

        oWMSMTPackage.StandarCode = txtStandarCode.Value
        oWMSMTPackage.WholeFlag = ctWholeFlag.Value
        oWMSMTPackage.MinCount = nmMinCount.Value
        oWMSMTPackage.PalletCount = nmPalletCount.Value
        oWMSMTPackage.WTCount = nmWTCount.Value
        oWMSMTPackage.WidCount = nmWidCount.Value
        oWMSMTPackage.HeiCount = nmHeiCount.Value
        oWMSMTPackage.LenCount = nmLenCount.Value
        oWMSMTPackage.PackageColor = txtPackageColor.Value
        oWMSMTPackage.PickFlag = ctPickFlag.Value
        oWMSMTPackage.UnitPrice = nmUnitPrice.Value
        oWMSMTPackage.VOLCount = nmVOLCount.Value
        oWMSMTPackage.NetWTCount = nmNetWTCount.Value
        oWMSMTPackage.UnitPrice = oMTMaterial.UnitPrice

        oMTMaterial.CargoDesc = txtCargoDesc.Value

    End Sub

    Private Sub PrvCheck()
        '对象级权限

        PageChkPrvObject(E_GLNoneFormTypeIndex.WMSMTPackage, oMTMaterial)
        'WEB页面权限        
        PageChkPrvForm(E_GLNoneFormTypeIndex.WMSMTPackage)
        ' The integer parameter PV_WMSMTPackage is read as a bit mask of allowed material types,
        ' and the types it does not allow are locked in chMaterialType.
        chMaterialType.LockItems = GetObjTypeLockItem(G_objService.LG_GetParaInt(ParaCodeEnum.PV_WMSMTPackage))
    End Sub

    ''' <summary>
    ''' Builds a comma list of zero-based positions in constant list 49 whose bit is clear in
    ''' lObjPrv. Example: list "0,1,3" and lObjPrv 5 (binary 101): bit 0 is set, bit 1 is clear
    ''' giving position 1, bit 3 is clear giving position 2, so the result is "1,2".
    ''' </summary>
    Private Function GetObjTypeLockItem(ByVal lObjPrv As Integer) As String

        Dim strItem As String = G_objService.DB_ConstGetAll(False, 49)
        Dim strLock As String = ""
        Dim i As Integer
        Dim lTemp As Integer
        ' Items are read 1-based, while the positions written out are 0-based (i - 1).
        For i = 1 To G_objService.SB_SeperateGetCount(strItem, ",")
            lTemp = G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(strItem, i, ","))
            ' Math.Pow returns a Double, which is converted to an integer for the bitwise And with
            ' the mask.
            If ((lObjPrv And Math.Pow(2, lTemp)) = 0) Then
                strLock = strLock & (i - 1).ToString() & ","
            End If

        Next

        ' Drops the trailing comma; when every type is allowed, the empty string is returned.
        If strLock.Length > 0 Then strLock = Left(strLock, strLock.Length - 1)
        Return strLock
    End Function



    ''' <summary>
    ''' Returns the barcode itself when any MTMaterial row already has it, otherwise an empty
    ''' string; BtnSave_ServerClick treats a non-empty result as a duplicate.
    ''' </summary>
    Public Function GetBizType(ByVal strMaterialBarCode As String) As String
        Dim strBizType As String = ""

        ' Single quotes in the barcode are doubled so the value stays inside the SQL string
        ' literal.
        Dim strSQL As String = " select MaterialBarCode  from MTMaterial where  MaterialBarCode='" + Replace(strMaterialBarCode, "'", "''") + "'"

        Dim rs As ADODB.Recordset

        rs = G_objService.DB_ExecSelectSQL(strSQL, False)
        ' Only the first row is read; a match on any one row is enough.
        If rs.EOF = False Then
            strBizType = rs.Fields(0).Value
        End If
        Return strBizType

    End Function


End Class

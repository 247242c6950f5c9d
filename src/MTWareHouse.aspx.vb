' Edits one warehouse record held in the oMT business object, with a list of that warehouse's
' storage locations beneath it. On first load, a MainKey in the query string loads the record and
' ShowFrObj copies it into the form. Without a key, a new record is prepared with both flags set
' to 1, the current time, and the session's department and person. On save, SaveToObj copies the
' form back into oMT before SaveToDB, and a new warehouse without a number first gets the next
' one. The privilege checks and the location filter run on every request, including postbacks.
Imports System.Web.UI
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports AWSysBase

Partial Public Class MTWareHouse
    Inherits SysPageBase
    ''' <summary>
    ''' Created fresh for each request, so each path must load or initialise it before reading its
    ''' fields.
    ''' </summary>
    Public oMT As New Tatium.AWWMSMain.MTWareHouse
    Public lMaintainType As SysConst.MaintainTypeConstants
    Public OMM As New Tatium.AWWMSMain.MTLocation
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lObjStatus As SysConst.SysObjStatusConstants

        Dim lKey, strObjNo As String
        oMT.SetService(G_objService)
        lKey = G_objService.SB_MyTrim(Request("MainKey"))
        strObjNo = G_objService.SB_MyTrim(Request("ObjNo"))
        lMaintainType = CInt(G_objService.SB_MyVal(Request("MTType")))
        If Not Page.IsPostBack = True Then '如果是第一次调用,则显示与输入框对应的提示信息
            If lKey.Length > 0 Then
                ' Limits the location list to rows whose FatherNo equals the key; single quotes
                ' are doubled so the key stays inside the SQL literal, e.g. A'B becomes A''B.
                Ctllistview3.AttSQL = "And" & "  MTLocation.FatherNo='" & Replace(lKey, "'", "''") & "'"
                If oMT.LoadFromDB(lKey) Then '有具体的对象号
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                oMT.SetService(G_objService)
                lObjStatus = SysConst.SysObjStatusConstants.C2_建立
                ' The create status is kept in ViewState so it survives the postbacks that follow.
                ViewState("VS_ObjStatus") = lObjStatus
                oMT.ValidFlag = 1
                oMT.DeleteFlag = 1
                oMT.MakingDate = Now()
                oMT.DepartmentNo = G_objService.LG_GetParaStr(100)
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(101)

                Ctllistview3.AttSQL = "And" & "  MTLocation.FatherNo='" & Replace(lKey, "'", "''") & "'"
                ShowFrObj()
                ' For a new record the filter is FatherNo='', so the list is not run.
                Ctllistview3.Running = False
                Ctllistview3.DoNewUpdate = PrvButtonExcept(Ctllistview3.DoNewUpdate, 2)
            End If
        Else
        End If
        ' Runs after the first-load branch so the object check sees oMT as loaded or initialised.
        Call PrvCheck()
        mtMakingPersonNo.Locked = True : dtMakingDate.Locked = True
        ' The first-load branches set this filter only once; repeating it here gives postbacks the
        ' same filter.
        Ctllistview3.AttSQL = "And" & "  MTLocation.FatherNo='" & Replace(lKey, "'", "''") & "'"
        CtlTabExt1.AddTabDIV("库位信息", "Tab0")

        ''定义从外面Call 的共享参数象：

        If strObjNo.Length > 0 Then mtWSObjectNo.Value = strObjNo '从外面导入仓库基本信息：
        'Send Para：
        m_lInputChkIdx = 50103 '定义仓库信息对应的数据导入变量ID


        ''按钮:
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub
    Private Function DoSave() As Boolean
        Dim lKey As String
        lKey = G_objService.SB_MyTrim(Request("MainKey"))
        ' An existing record is reloaded before the form is copied in, so fields that SaveToObj
        ' never writes keep their stored values.
        If lKey.Length > 0 Then '有具体的对象号
            If oMT.LoadFromDB(lKey) Then
                Call SaveToObj()
                If oMT.SaveToDB = True Then
                    Exit Function
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "lKey=" & CStr(lKey)
            End If
        Else
            ' A number is only generated when none is set; SB_GetNextIndex is given the
            ' MTWareHouse table, the WareHouseNo column and "001" as its starting value.
            If oMT.WareHouseNo.Length = 0 Then oMT.WareHouseNo = G_objService.SB_GetNextIndex("MTWareHouse", "WareHouseNo", "", "001")
            txtWareHouseNo.Locked = True
            Call SaveToObj()
            If oMT.SaveToDB = True Then
                ' Passes the new number and the maintain type, e.g. "&MTType=2", so the page can
                ' be opened again for the saved record.
                Call PageAfterSaveInit(oMT.WareHouseNo, "&MTType=" & CInt(lMaintainType).ToString, 1)
                Exit Function
            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If
    End Function
    Private Sub ShowFrObj()
        txtWareHouseNo.Value = oMT.WareHouseNo
        txtWareHouseNameC.Value = oMT.WareHouseNameC
        txtWareHouseNameE.Value = oMT.WareHouseNameE
        txtRemberCode.Value = oMT.RemberCode
        ctValidFlag.Value = oMT.ValidFlag
        txtStandarCode.Value = oMT.StandarCode
        mtMakingPersonNo.Value = oMT.MakingPersonNo
        dtMakingDate.Value = oMT.MakingDate
        mtDepartmentNo.Value = oMT.DepartmentNo
        mtSectionNo.Value = oMT.SectionNo
        txtNote.Value = oMT.Note
        mtWSObjectNo.Value = oMT.WSObjectNo
        nmStandardQty.Value = oMT.StandardQty
        nmStandardArea.Value = oMT.StandardArea
        nmStandardVol.Value = oMT.StandardVol
        nmStandardWT.Value = oMT.StandardWT
        nmStandardPalletQty.Value = oMT.StandardPalletQty
        nmStandardHei.Value = oMT.StandardHei
        nmStandardRow.Value = oMT.StandardRow
        nmStandardCol.Value = oMT.StandardCol
        nmStandardFloor.Value = oMT.StandardFloor
        ctWareHouseType.Value = oMT.WareHouseType
        nmTotalArea.Value = oMT.TotalArea

    End Sub
    ''' <summary>
    ''' WareHouseNo is not copied from the form, so the key cannot change through editing, while
    ''' FatherNo is written here although ShowFrObj never displays it.
    ''' </summary>
    Private Sub SaveToObj()

        oMT.WareHouseNameC = txtWareHouseNameC.Value
        oMT.WareHouseNameE = txtWareHouseNameE.Value
        oMT.RemberCode = txtRemberCode.Value
        oMT.ValidFlag = ctValidFlag.Value
        oMT.FatherNo = mtFatherNo.Value
        oMT.StandarCode = txtStandarCode.Value
        oMT.MakingPersonNo = mtMakingPersonNo.Value
        oMT.MakingDate = dtMakingDate.Value
        oMT.DepartmentNo = mtDepartmentNo.Value
        oMT.SectionNo = mtSectionNo.Value
        oMT.Note = txtNote.Value
        oMT.WSObjectNo = mtWSObjectNo.Value
        oMT.StandardQty = nmStandardQty.Value
        oMT.StandardArea = nmStandardArea.Value
        oMT.StandardVol = nmStandardVol.Value
        oMT.StandardWT = nmStandardWT.Value
        oMT.StandardPalletQty = nmStandardPalletQty.Value
        oMT.StandardHei = nmStandardHei.Value
        oMT.StandardRow = nmStandardRow.Value
        oMT.StandardCol = nmStandardCol.Value
        oMT.StandardFloor = nmStandardFloor.Value
        oMT.WareHouseType = ctWareHouseType.Value
        oMT.TotalArea = nmTotalArea.Value

    End Sub
    ''' <summary>
    ''' Both checks use form ID 1416; the object check also receives oMT.
    ''' </summary>
    Private Sub PrvCheck()
        Call PageChkPrvObject(1416, oMT)
        Call PageChkPrvForm(1416)
    End Sub

End Class

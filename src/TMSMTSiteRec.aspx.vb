' Edits one MTSite record through a web form. Page_Load reads MainKey on every request: on first
' load with a key it loads the record and shows it, and without a key it prepares a new record
' with the next SiteNo. The save handler runs after Page_Load, so it relies on strKey being set
' there. ShowFrObj and SaveToObj copy the same fields in opposite directions between oMTSite and
' the form controls.
Imports AWSysBase

Public Class TMSMTSiteRec
    Inherits AWWebSvrCtl.SysPageBase
    Public strKey As String
    Public oMTSite As New Tatium.AWTruckBase.MTSite
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        oMTSite.SetService(G_objService)
        ' strKey is not kept between requests, so it is read again from MainKey each time,
        ' including on postbacks.
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        If Not IsPostBack Then
            If strKey.Length > 0 Then
                If oMTSite.LoadFromDB(strKey) = True Then
                    ' Locking the site number stops the key of an existing record from being
                    ' edited.
                    txtSiteNo.Locked = True

                    ShowFrObj()

                Else
                    m_strErrorMsg = "Load Data Error!" & oMTSite.ErrorMessage
                    ' The load error is stored in m_strErrorMsg and also written straight into the
                    ' response.
                    Response.Write(oMTSite.ErrorMessage)
                End If

            Else
                '新给MainKey按新增处理

                oMTSite.SiteNo = G_objService.SB_GetNextIndex("MTSite", "SiteNo", "", "0001")
                ShowFrObj()

            End If
        Else
            '页面重复提交时不重新Load数据。
        End If
        ' This and the SelPara settings below sit outside the IsPostBack test, so they run on
        ' every request.
        m_lInputChkIdx = 45855

        mtSiteProvinceNo.SelPara = "SiteProvinceNo"
        mtSiteCityNo.SelPara = "SiteCityNo"

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If strKey.Length > 0 Then
            ' oMTSite is a new instance on each request, so the stored record is loaded again
            ' before the form values overwrite it.
            If oMTSite.LoadFromDB(strKey) = True Then
                SaveToObj()
                If oMTSite.SaveToDB = True Then
                    '成功
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.DBReady
                Else
                    'Save Data Error!
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oMTSite.ObjStatus)) & "Save Data Error!" & oMTSite.ErrorMessage

                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTSite.ErrorMessage & "Key=" & Convert.ToString(strKey)
            End If
        Else
            ' With no key the record is new, and its SiteNo comes from the form field that was
            ' filled from SB_GetNextIndex.
            SaveToObj()
            If oMTSite.SaveToDB = True Then
                '成功
                PageAfterSaveInit(oMTSite.SiteNo, "", 0)
                ' After the first save, the number is locked just as it is for a loaded record.
                txtSiteNo.Locked = True

            Else
                'Save Data Error!
                m_strErrorMsg = "Save Data Error!" & oMTSite.ErrorMessage

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the 15 form controls from oMTSite, one property per control.
    ''' </summary>
    Private Sub ShowFrObj()
        txtSiteNo.Value = oMTSite.SiteNo
        txtRemberCode.Value = oMTSite.RemberCode
        ctValidFlag.Value = oMTSite.ValidFlag
        txtSiteNameC.Value = oMTSite.SiteNameC
        ctSiteType.Value = oMTSite.SiteType
        mtWareHouseNo.Value = oMTSite.WareHouseNo
        mtDepartmentNo.Value = oMTSite.DepartmentNo
        mtSiteProvinceNo.Value = oMTSite.SiteProvinceNo
        mtSiteCityNo.Value = oMTSite.SiteCityNo
        mtSiteAreaNo.Value = oMTSite.SiteAreaNo
        txtSiteAddr.Value = oMTSite.SiteAddr
        txtStandarCode.Value = oMTSite.StandarCode
        dtMakingDate.Value = oMTSite.MakingDate
        mtMakingPersonNo.Value = oMTSite.MakingPersonNo
        txtNote.Value = oMTSite.Note
    End Sub

    ''' <summary>
    ''' Copies the same 15 controls back into oMTSite, as the reverse of ShowFrObj.
    ''' </summary>
    Private Sub SaveToObj()

        oMTSite.SiteNo = txtSiteNo.Value
        oMTSite.RemberCode = txtRemberCode.Value
        oMTSite.ValidFlag = ctValidFlag.Value
        oMTSite.SiteNameC = txtSiteNameC.Value
        oMTSite.SiteType = ctSiteType.Value
        oMTSite.WareHouseNo = mtWareHouseNo.Value
        oMTSite.DepartmentNo = mtDepartmentNo.Value
        oMTSite.SiteProvinceNo = mtSiteProvinceNo.Value
        oMTSite.SiteCityNo = mtSiteCityNo.Value
        oMTSite.SiteAreaNo = mtSiteAreaNo.Value
        oMTSite.SiteAddr = txtSiteAddr.Value
        oMTSite.StandarCode = txtStandarCode.Value
        oMTSite.MakingDate = dtMakingDate.Value
        oMTSite.MakingPersonNo = mtMakingPersonNo.Value
        oMTSite.Note = txtNote.Value
    End Sub

End Class

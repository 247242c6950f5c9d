' Edits one MMSInItem record through a web form. Page_Load loads it by m_lKeyID, and on the first
' request ShowFrObj copies its fields into the controls. BtnSave_ServerClick copies the controls
' back with SaveToObj and saves. On an edit it updates the stored item; on an add it creates one
' under m_lFatherID. PrvCheck locks the form when the item's parent MMSInMain has ConfirmFlag 1.
Imports AWWebSvrCtl
Imports AWSysBase.CommFunc
Imports AWSysBase.SysConst
Imports Tatium.AWWMSMain
Public Class JXCInItemRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oMMSInItem As New MMSInItem
    ''' <summary>
    ''' Set to 1 whenever a save click reaches its end, even after a failed load or save. It stays 0
    ''' on page loads and on early exits.
    ''' </summary>
    Public lOK As Integer = 0


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Attached first because every LoadFromDB and SaveToDB call on this object comes later.
        oMMSInItem.SetService(G_objService)
        If Not Page.IsPostBack Then
            If m_lKeyID > 0 Then
                If oMMSInItem.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oMMSInItem.ErrorMessage
                    Response.Write(oMMSInItem.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        Else
            ' On postback the controls already hold the posted values, so ShowFrObj is skipped and
            ' user edits survive. The reload only restores stored fields such as InMainID, which
            ' PrvCheck needs.
            If m_lKeyID > 0 Then
                oMMSInItem.LoadFromDB(m_lKeyID)
            End If
        End If

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' Quantity and price both run the same client-side check on each key release.
        nmInItemQty.AttEvents = "onkeyup|OnCheckAmount()"
        nmInItemPri.AttEvents = "onkeyup|OnCheckAmount()"
        mtInItemCargoNo.SelPara = "MTMaterialNo"
        mtInItemPkgPackge.SelPara = "MTPackage"

        m_lInputChkIdx = 47001
        ' Must follow the load above because it reads oMMSInItem.InMainID. It does nothing for a
        ' new item with key 0.
        PrvCheck()
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then '修改
            ' PrvCheck locked the form in Load: the receipt is confirmed.
            If BtnSave.Disabled Then Exit Sub
            ' Reloaded here so SaveToObj writes onto the current stored record before SaveToDB.
            If oMMSInItem.LoadFromDB(m_lKeyID) = True Then '加载
                SaveToObj()
                If oMMSInItem.SaveToDB() Then  '保存
                    ' Only the edit path records eSysSaveOK in ViewState; a successful add sets no
                    ' status.
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.eSysSaveOK
                Else
                    m_strErrorMsg = "objStatus=" + CStr(oMMSInItem.ObjStatus) + "Save Data Error!" + oMMSInItem.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oMMSInItem.ErrorMessage + "Key=" + CStr(m_lKeyID)
            End If
        Else '新加
            ' A missing parent id (0) is rejected.
            If m_lFatherID > 0 Then
                oMMSInItem.InMainID = m_lFatherID
            Else
                m_strErrorMsg = "InMainID不能为空!"
                Exit Sub
            End If
            SaveToObj()

            If oMMSInItem.SaveToDB() Then  '保存
            Else
                m_strErrorMsg = "Save Data Error!" + oMMSInItem.ErrorMessage
            End If

        End If
        lOK = 1
    End Sub


    Private Sub ShowFrObj()
        nmInItemQty.Value = CDbl(oMMSInItem.InItemQty)
        nmInItemPri.Value = CDbl(oMMSInItem.InItemPri)
        nmInItemAmount.Value = CDbl(oMMSInItem.InItemAmount)
        nmInItemOutQty.Value = CDbl(oMMSInItem.InItemOutQty)
        mtInItemCargoNo.Value = oMMSInItem.InItemCargoNo
        txtInItemNote.Value = oMMSInItem.InItemNote
        nmInPackageQty.Value = CDbl(oMMSInItem.InPackageQty)
        nmInQtyPerPackage.Value = CDbl(oMMSInItem.InQtyPerPackage)
        txtInItemColor.Value = oMMSInItem.InItemColor
        nmInItemOutPkgQty.Value = CDbl(oMMSInItem.InItemOutPkgQty)
        mtInItemPkgPackge.Value = oMMSInItem.InItemPkgPackge
        txtInItemPackge.Value = oMMSInItem.InItemPackge
    End Sub

    ''' <summary>
    ''' Mirrors ShowFrObj field for field, turning numeric controls back into Decimal. InMainID is
    ''' never set here, so it comes from the stored record or from m_lFatherID.
    ''' </summary>
    Private Sub SaveToObj()
        oMMSInItem.InItemQty = CDec(nmInItemQty.Value)
        oMMSInItem.InItemPri = CDec(nmInItemPri.Value)
        oMMSInItem.InItemAmount = CDec(nmInItemAmount.Value)
        oMMSInItem.InItemOutQty = CDec(nmInItemOutQty.Value)
        oMMSInItem.InItemCargoNo = mtInItemCargoNo.Value
        oMMSInItem.InItemNote = txtInItemNote.Value
        oMMSInItem.InPackageQty = CDec(nmInPackageQty.Value)
        oMMSInItem.InQtyPerPackage = CDec(nmInQtyPerPackage.Value)
        oMMSInItem.InItemColor = txtInItemColor.Value
        oMMSInItem.InItemOutPkgQty = CDec(nmInItemOutPkgQty.Value)
        oMMSInItem.InItemPkgPackge = mtInItemPkgPackge.Value
        oMMSInItem.InItemPackge = txtInItemPackge.Value
    End Sub

    Private Sub PrvCheck()
        If m_lKeyID > 0 Then
            Dim oMMSInMain As New MMSInMain
            oMMSInMain.SetService(G_objService)
            ' If the parent fails to load, the form stays editable.
            If oMMSInMain.LoadFromDB(oMMSInItem.InMainID) = True Then
                If oMMSInMain.ConfirmFlag = 1 Then
                    PageLockForm()
                End If
            End If
        End If
    End Sub

End Class

' Edits one outbound pre-order item line. Page_Load fills oMMSOutPreItem from the database when
' the key is above 0, and ShowFrObj copies its fields into the form. BtnSave_ServerClick copies
' the form back through SaveToObj and saves the item. PrvCheck runs at the end of every load,
' before the click handler. It locks the form when the parent main record has PreConfirmFlag 1.
Imports Tatium.AWWMSMain
Public Class JXCOutPreItemRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oMMSOutPreItem As New MMSOutPreItem()
    ''' <summary>
    ''' Stays 0 unless the save handler reaches its end. It becomes 1 even after a failed save, but
    ''' not when the handler exits early.
    ''' </summary>
    Public lOK As Int32 = 0
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        oMMSOutPreItem.SetService(G_objService)
        If Not IsPostBack Then
            If m_lKeyID > 0 Then
                If oMMSOutPreItem.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                    ' A positive ReadyItemQty locks the form on first display, even when the
                    ' parent record is not confirmed.
                    If oMMSOutPreItem.ReadyItemQty > 0 Then
                        PageLockForm()
                    End If

                Else
                    m_strErrorMsg = "Load Data Error!" & oMMSOutPreItem.ErrorMessage()
                    Response.Write(oMMSOutPreItem.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        Else
            If m_lKeyID > 0 Then
                ' The item is reloaded on postback so that PrvCheck can read its OutPreMainID. The
                ' load result is not checked here.
                oMMSOutPreItem.LoadFromDB(m_lKeyID)
            End If
        End If

        ' Captions are set on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' Quantity and price edits both call the same client function, OnCheckAmount.
        nmOutPreItemQty.AttEvents = "onkeyup|OnCheckAmount()"
        nmOutPreItemPri.AttEvents = "onkeyup|OnCheckAmount()"
        mtOutPreItemCargoNo.SelPara = "MTMaterialNo"
        mtOutPreItemPkgPackge.SelPara = "MTPackage"

        m_lInputChkIdx = 47011
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oMMSOutPreItem.SetService(G_objService)

        If m_lKeyID > 0 Then
            ' PrvCheck locked the form in Load: the order is confirmed.
            If BtnSave.Disabled Then Exit Sub
            ' The stored row is loaded first, so SaveToObj overwrites only the nine form fields.
            If oMMSOutPreItem.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oMMSOutPreItem.SaveToDB() Then
                    ' The saved status is recorded in ViewState only after a successful update.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SYS_OBJSTATUS_SAVED
                Else
                    ' The message starts with the object's status as an integer.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oMMSOutPreItem.ObjStatus())) & "Save Data Error!" & oMMSOutPreItem.ErrorMessage()
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMMSOutPreItem.ErrorMessage() & "Key=" & m_lKeyID
            End If
        Else
            ' A new line is saved only with a parent key above 0; otherwise the handler returns
            ' before SaveToObj.
            If m_lFatherID > 0 Then
                oMMSOutPreItem.OutPreMainID = m_lFatherID
            Else
                m_strErrorMsg = "OutPreMainID不能为空!"
                Exit Sub
            End If
            SaveToObj()
            ' A successful insert leaves m_strErrorMsg untouched.
            If oMMSOutPreItem.SaveToDB() Then
            Else
                m_strErrorMsg = "Save Data Error!" & oMMSOutPreItem.ErrorMessage()
            End If
        End If
        lOK = 1
    End Sub
    ''' <summary>
    ''' Mirrors SaveToObj field for field. A new field must be added to both methods.
    ''' </summary>
    Private Sub ShowFrObj()
        mtOutPreItemCargoNo.Value = oMMSOutPreItem.OutPreItemCargoNo
        txtOutPreItemColor.Value = oMMSOutPreItem.OutPreItemColor
        nmOutPreItemPri.Value = oMMSOutPreItem.OutPreItemPri
        nmOutPreItemQty.Value = oMMSOutPreItem.OutPreItemQty
        nmOutPreItemAmount.Value = oMMSOutPreItem.OutPreItemAmount
        nmOutPrePackageQty.Value = oMMSOutPreItem.OutPrePackageQty
        nmOutPreQtyPerPackage.Value = oMMSOutPreItem.OutPreQtyPerPackage
        mtOutPreItemPkgPackge.Value = oMMSOutPreItem.OutPreItemPkgPackge
        txtOutPreItemNote.Value = oMMSOutPreItem.OutPreItemNote
    End Sub

    Private Sub SaveToObj()
        oMMSOutPreItem.OutPreItemPri = nmOutPreItemPri.Value
        oMMSOutPreItem.OutPreItemAmount = nmOutPreItemAmount.Value
        oMMSOutPreItem.OutPreItemPkgPackge = mtOutPreItemPkgPackge.Value
        oMMSOutPreItem.OutPreItemCargoNo = mtOutPreItemCargoNo.Value
        oMMSOutPreItem.OutPreQtyPerPackage = nmOutPreQtyPerPackage.Value
        oMMSOutPreItem.OutPrePackageQty = nmOutPrePackageQty.Value
        oMMSOutPreItem.OutPreItemNote = txtOutPreItemNote.Value
        oMMSOutPreItem.OutPreItemQty = nmOutPreItemQty.Value
        oMMSOutPreItem.OutPreItemColor = txtOutPreItemColor.Value
    End Sub
    Private Sub PrvCheck()
        ' The item-level check runs first, then the parent check below.
        PageChkPrvObject(0, oMMSOutPreItem)
        If m_lKeyID > 0 Then '防止攻击
            Dim oMMSOutPreMain As New MMSOutPreMain()
            oMMSOutPreMain.SetService(G_objService)
            ' Uses the parent ID of the item loaded earlier in this request. If the parent does
            ' not load, the form stays unlocked.
            If oMMSOutPreMain.LoadFromDB(oMMSOutPreItem.OutPreMainID) Then
                If oMMSOutPreMain.PreConfirmFlag = 1 Then
                    PageLockForm()
                End If
            End If
        End  If
    End Sub
End Class

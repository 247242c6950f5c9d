Imports AWWebSvrCtl
Imports AWSysBase
Imports Tatium.AWWMSMain

''' <summary>
''' Edit page for one inventory record: a positive m_lKeyID edits the stored record, and any other
''' value creates a new record from default values.
''' </summary>
Public Class WMSOPMoveOrderRec
    Inherits SysPageBase


    Public oInventory As New WMSInventory
    Protected strCheckForm As String = String.Empty
    ''' <summary>
    ''' Only the first request loads or defaults the record and shows it. Every request, postbacks
    ''' included, then sets the save button text, runs the privilege check and fills the tab
    ''' parameters from whatever oInventory holds at that point.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oInventory.SetService(G_objService)
        If Not Page.IsPostBack Then
            If Me.m_lKeyID > 0 Then
                If oInventory.LoadFromDB(Me.m_lKeyID) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oInventory.ErrorMessage
                    Response.Write(oInventory.ErrorMessage)
                End If
            Else
                ' Defaults for a new record: both dates are the current time, and the person,
                ' warehouse and department numbers are session parameters read through
                ' LG_GetParaStr.
                oInventory.InventoryDate = Now
                oInventory.InventoryPersonNo = G_objService.LG_GetParaStr(101)
                oInventory.WareHouseNo = G_objService.LG_GetParaStr(110)
                oInventory.DepartmentNo = G_objService.LG_GetParaStr(100)
                oInventory.MakingDate = Now
                oInventory.MakingPersonNo = G_objService.LG_GetParaStr(101)
                Me.ShowFrObj()
            End If
        Else

        End If
        Me.m_lInputChkIdx = 45320
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' The check runs after the load so that the object-level privilege check sees the loaded
        ' record.
        Me.PrvCheck()
        ctlTab1.FormPageIndex = 10201
        ctlTab1.TabPara(0) = CStr(Me.m_lKeyID)
        ctlTab1.TabPara(1) = CStr(-1)
        ctlTab1.TabPara(2) = oInventory.CustomerNo
        ctlTab1.TabPara(3) = oInventory.WareHouseNo
       
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Me.DoSave()
    End Sub


#Region "私有过程"

    ''' <summary>
    ''' Edits reload the record from the database before copying the form fields in, so properties
    ''' the form does not carry keep their stored values. After a successful edit the page redirects
    ''' to its own URL, which shows the saved record freshly loaded. Failures only set
    ''' m_strErrorMsg.
    ''' </summary>
    Private Function DoSave() As Boolean

        If Me.m_lKeyID > 0 Then
            If oInventory.LoadFromDB(Me.m_lKeyID) Then
                SaveToObj()
                If oInventory.SaveToDB Then
                    Me.ViewState.Item("VS_ObjStatus") = SysConst.SysObjStatusConstants.SYS_OBJ_STATUS_LOAD
                    Response.Redirect(Request.Url.ToString)
                Else
                    m_strErrorMsg = "objStatus=" & CStr(oInventory.ObjStatus) & "Save Data Error!" & oInventory.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oInventory.ErrorMessage & "Key=" & CStr(Me.m_lKeyID)
            End If
        Else
            SaveToObj()
            ' Only new records get the fixed type 101; an edit keeps the type already stored.
            oInventory.InventoryType = 101
            If oInventory.SaveToDB Then
                ' PageAfterSaveInit receives the InventoryID that SaveToDB assigned.
                Me.PageAfterSaveInit(CStr(oInventory.InventoryID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oInventory.ErrorMessage
            End If
        End If
    End Function


    ''' <summary>
    ''' Shows OverFlag, OverDate and OverPersonNo as well, but SaveToObj never writes these back, so
    ''' on this page they are display-only.
    ''' </summary>
    Private Sub ShowFrObj()
        mtInventoryPersonNo.Value = oInventory.InventoryPersonNo
        dtInventoryDate.Value = oInventory.InventoryDate
        mtCustomerNo.Value = oInventory.CustomerNo
        mtDepartmentNo.Value = oInventory.DepartmentNo
        txtNote.Value = oInventory.Note
        dtMakingDate.Value = oInventory.MakingDate
        txtInventoryCode.Value = oInventory.InventoryCode
        mtMakingPersonNo.Value = oInventory.MakingPersonNo
        mtWareHouseNo.Value = oInventory.WareHouseNo
        ctOverFlag.value = oInventory.OverFlag
        dtOverDate.value = oInventory.OverDate
        mtOverPersonNo.value = oInventory.OverPersonNo
        txtInventoryBarCode.Value = oInventory.InventoryBarCode
    End Sub


    ''' <summary>
    ''' Copies the form into oInventory. It leaves the type, key and over-fields untouched, so
    ''' DoSave must load or prepare the object before calling it.
    ''' </summary>
    Private Sub SaveToObj()

        oInventory.InventoryPersonNo = mtInventoryPersonNo.Value
        oInventory.InventoryDate = dtInventoryDate.Value
        oInventory.CustomerNo = mtCustomerNo.Value
        oInventory.DepartmentNo = mtDepartmentNo.Value
        oInventory.Note = txtNote.Value
        oInventory.WareHouseNo = mtWareHouseNo.Value
        oInventory.InventoryCode = txtInventoryCode.Value
        oInventory.MakingDate = dtMakingDate.Value
        oInventory.MakingPersonNo = mtMakingPersonNo.Value
        oInventory.InventoryBarCode = txtInventoryBarCode.Value
    End Sub

    Private Sub PrvCheck()
        ' The same privilege ID, 7500052, is checked against both the loaded object and the form.
        Me.PageChkPrvObject(7500052, oInventory)
        Me.PageChkPrvForm(7500052)
    End Sub
#End Region
End Class

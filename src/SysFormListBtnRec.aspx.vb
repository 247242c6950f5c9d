' Edit page for a single SysFormListBtn record, held in the oSysFormListBtn field. On the first
' request, a positive m_lKeyID loads that record and ShowFrObj copies its properties into the form
' controls. Otherwise the new object's values are shown. On save, an existing record is reloaded,
' SaveToObj copies the control values back, and SaveToDB writes it. A new record is saved and then
' passed to PageAfterSaveInit with the ID it received. Every request, including postbacks, also
' sets the save button's captions and runs PrvCheck.
Imports System.Web.UI.WebControls
Imports System.Math

Public Class SysFormListBtnRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' ASP.NET creates a new page instance per request, so this object starts empty on each
    ''' postback and must be loaded again before it is edited.
    ''' </summary>
    Public oSysFormListBtn As New Tatium.AWSysPrevlige.SysFormListBtn

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Attached before any load or save so that every database call in this request goes
        ' through the page's service.
        oSysFormListBtn.SetService(G_objService)
        If Not IsPostBack Then
            ' A positive key means an existing record. Zero or less falls through to showing the
            ' unsaved object's own values.
            If m_lKeyID > 0 Then
                If oSysFormListBtn.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    ' The failure text is kept in m_strErrorMsg and also written straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" + oSysFormListBtn.ErrorMessage
                    Response.Write(oSysFormListBtn.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        Else
        End If
        'Add Button Event .....
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)  'save
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)   'save
        ' Runs after the load branch, so the check sees the object in whatever state the load left
        ' it.
        PrvCheck()
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' Reloading first means the save starts from the stored record, since the object held
            ' by this request is fresh.
            If oSysFormListBtn.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oSysFormListBtn.SaveToDB() Then
                    ' Recorded in view state so later postbacks can see the sheet has been saved.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SheetOldSaved
                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(oSysFormListBtn.ObjStatus) + "Save Data Error!" + oSysFormListBtn.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oSysFormListBtn.ErrorMessage + "Key=" + CStr(m_lKeyID)
            End If
        Else
            SaveToObj()
            If oSysFormListBtn.SaveToDB() Then
                ' FormListBtnID is read after SaveToDB, so it carries the value set by the save.
                PageAfterSaveInit(oSysFormListBtn.FormListBtnID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" + oSysFormListBtn.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of SaveToObj. A field added to one of these two methods must be added to the other,
    ''' or it will not round-trip through the form.
    ''' </summary>
    Private Sub ShowFrObj()
        ctInnerType.Value = oSysFormListBtn.InnerType
        nmInnerIdx.Value = oSysFormListBtn.InnerIdx
        nmFormListIndex.Value = oSysFormListBtn.FormListIndex
        ctListBtnType.Value = oSysFormListBtn.ListBtnType
        txtBtnName.Value = oSysFormListBtn.BtnName
        txtFunctionName.Value = oSysFormListBtn.FunctionName
        txtFunctionBody.Value = oSysFormListBtn.FunctionBody
        nmBtnCaptionIdx.Value = oSysFormListBtn.BtnCaptionIdx
        txtBtnCaption.Value = oSysFormListBtn.BtnCaption
        nmBtnTitleIdx.Value = oSysFormListBtn.BtnTitleIdx
        txtBtnTitle.Value = oSysFormListBtn.BtnTitle
        txtBtnWidth.Value = oSysFormListBtn.BtnWidth
        ctDisableType.Value = oSysFormListBtn.DisableType
        ctPrvLockType.Value = oSysFormListBtn.PrvLockType
        txtBtnNote.Value = oSysFormListBtn.BtnNote
        nmOrderIdx.Value = oSysFormListBtn.OrderIdx
        ctValidFlag.Value = oSysFormListBtn.ValidFlag
        nmPrvBtnValIdx.Value = oSysFormListBtn.PrvBtnValIdx
        nmPrvBtnBitIdx.Value = oSysFormListBtn.PrvBtnBitIdx
        ctPrvShowFlag.Value = oSysFormListBtn.PrvShowFlag
        nmMatchIdx.Value = oSysFormListBtn.MatchIdx
        txtServerBody.Value = oSysFormListBtn.ServerBody
        txtVisibleBody.Value = oSysFormListBtn.VisibleBody
        dtLatestDate.Value = oSysFormListBtn.LatestDate
    End Sub
    ''' <summary>
    ''' Copies every shown control back, overwriting the loaded values for these properties even
    ''' when the user left them unchanged.
    ''' </summary>
    Private Sub SaveToObj()
        oSysFormListBtn.InnerType = ctInnerType.Value
        oSysFormListBtn.InnerIdx = nmInnerIdx.Value
        oSysFormListBtn.FormListIndex = nmFormListIndex.Value
        oSysFormListBtn.ListBtnType = ctListBtnType.Value
        oSysFormListBtn.BtnName = txtBtnName.Value
        oSysFormListBtn.FunctionName = txtFunctionName.Value
        oSysFormListBtn.FunctionBody = txtFunctionBody.Value
        oSysFormListBtn.BtnCaptionIdx = nmBtnCaptionIdx.Value
        oSysFormListBtn.BtnCaption = txtBtnCaption.Value
        oSysFormListBtn.BtnTitleIdx = nmBtnTitleIdx.Value
        oSysFormListBtn.BtnTitle = txtBtnTitle.Value
        oSysFormListBtn.BtnWidth = txtBtnWidth.Value
        oSysFormListBtn.DisableType = ctDisableType.Value
        oSysFormListBtn.PrvLockType = ctPrvLockType.Value
        oSysFormListBtn.BtnNote = txtBtnNote.Value
        oSysFormListBtn.OrderIdx = nmOrderIdx.Value
        oSysFormListBtn.ValidFlag = ctValidFlag.Value
        oSysFormListBtn.PrvBtnValIdx = nmPrvBtnValIdx.Value
        oSysFormListBtn.PrvBtnBitIdx = nmPrvBtnBitIdx.Value
        oSysFormListBtn.PrvShowFlag = ctPrvShowFlag.Value
        oSysFormListBtn.MatchIdx = nmMatchIdx.Value
        oSysFormListBtn.ServerBody = txtServerBody.Value
        oSysFormListBtn.VisibleBody = txtVisibleBody.Value
        oSysFormListBtn.LatestDate = dtLatestDate.Value
    End Sub

    Private Sub PrvCheck()
        PageChkPrvObject(0, oSysFormListBtn)
    End Sub

End Class

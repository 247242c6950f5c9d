' Edits a single TsIMDG record in a web form. On the first request, a MainKey in the query string
' loads that record into the controls. Without a MainKey, the service supplies the next UnIndex
' and the form shows a new object holding it. The key and the load status are kept in ViewState
' between postbacks, and DoSave uses them to choose between inserting and reloading then updating.
' ShowFrObj and SaveToObj copy the same set of fields in opposite directions, so a field added to
' one must be added to the other.
Imports System
Imports AWSysBase.SysConst
Imports AWWebSvrCtl
Imports ObneNia.modGlobal
Public Class TsDangerRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new page instance is built for each request, so this object starts fresh every time;
    ''' DoSave reloads the stored row instead of relying on state from an earlier request.
    ''' </summary>
    Public oTdg As New AWSvcMain.TsIMDG

    ''' <summary>
    ''' Filled from MyID only on the first request; on postbacks it keeps its default value.
    ''' </summary>
    Public strUNIndex As String
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub
#Region " Web Form Designer Generated Code "

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Dim MainKey As String
        Dim objStatus As SysObjStatusConstants = SysObjStatusConstants.NotLoad
        ' Only the first request reads the query string; postbacks depend entirely on the
        ' ViewState values set here.
        If Not IsPostBack Then
            MainKey = G_objService.SB_MyTrim(Request("MainKey"))
            If Len(MainKey) > 0 Then
                Me.ViewState("VS_IDKey") = MainKey
            Else
                ' An integer -1 marks the missing key, and VS_ObjStatus is left unset on this
                ' path.
                Me.ViewState("VS_IDKey") = -1
            End If
            strUNIndex = G_objService.SB_MyTrim(Request("MyID"))

            If Len(MainKey) > 0 Then
                oTdg.SetService(G_objService)
                ' If the load fails, the error text goes straight into the response, the controls
                ' stay unfilled and VS_ObjStatus stays unset.
                If oTdg.LoadFromDB(MainKey) Then
                    objStatus = SysObjStatusConstants.NormalLoad
                    Me.ViewState("VS_ObjStatus") = objStatus
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oTdg.ErrorMessage
                    Response.Write(oTdg.ErrorMessage)
                End If
            Else

                oTdg.SetService(G_objService)
                ' The service is asked for the next UnIndex value for the TsIMDG table's UnIndex
                ' column, so a new record opens with a proposed key already in the form.
                oTdg.UnIndex = G_objService.SB_GetNextIndex("TsIMDG", "UnIndex", "", "0001")

                ShowFrObj()

            End If

        Else
        End If
        ' Runs on every request, postbacks included, after the load branch.
        m_lInputChkIdx = 45861 '检查控件权限(针对业务对象中的字段）
        ' Button captions are looked up by numeric id on every request instead of being kept in
        ' ViewState.
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        Me.BtnNew.Value = G_objService.DB_GetFieldCaption(7004000)
        Me.BtnNew.Attributes("title") = G_objService.DB_GetFieldCaption(7004001)
        Call PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Function DoSave() As Boolean

        Dim objStatus As SysObjStatusConstants
        ' The status saved by the previous request decides whether this save inserts a new record
        ' or updates a loaded one.
        objStatus = G_GetFormObjStatus(Me.ViewState("VS_ObjStatus"))
        oTdg.SetService(G_objService)
        Select Case objStatus
            Case SysObjStatusConstants.NotLoad
                SaveToObj()
                ' An empty index rejects the save with a captioned message before anything is
                ' written.
                If oTdg.UnIndex = "" Then
                    m_strErrorMsg = G_objService.DB_GetFieldCaption(50220300)
                    Exit Select
                End If
                ' After a successful insert, the status switches to NormalLoad and the new key is
                ' stored, so the next Save updates this row instead of inserting it again.
                If oTdg.SaveToDB Then
                    Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.NormalLoad
                    Me.ViewState("VS_IDKey") = oTdg.UnIndex
                    PageAfterSaveInit(oTdg.UnIndex, "", 0)     '作用是一新建保存后跳转到该页面
                Else
                    m_strErrorMsg = "Save Data Error!" & oTdg.ErrorMessage
                End If

            Case SysObjStatusConstants.NormalLoad
                Dim MainKey As String
                ' The update path reloads the stored row first and then overlays the form values.
                ' The object therefore keeps the state of a loaded record when SaveToDB runs.
                MainKey = G_GetFormIDKeyStr(Me.ViewState("VS_IDKey"))
                If oTdg.LoadFromDB(MainKey) Then
                    SaveToObj()

                    If oTdg.SaveToDB Then
                        Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.NormalLoad
                    Else

                        ' The object's own status is added to the message to show which state the
                        ' failed save was in.
                        m_strErrorMsg = "objStatus=" & CStr(oTdg.ObjStatus) & "Save Data Error!" & oTdg.ErrorMessage
                    End If
                Else
                    m_strErrorMsg = "Save Data But Load Error!" & oTdg.ErrorMessage & "Key=" & CStr(MainKey)
                End If
        End Select
    End Function

    Private Sub BtnNew_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNew.ServerClick
        DoNew()
    End Sub
    ''' <summary>
    ''' Resets the status and the key so that the next Save inserts. Unlike the first load, no next
    ''' UnIndex is fetched here, so the index field shows whatever the fresh object holds.
    ''' </summary>
    Private Function DoNew() As Boolean
        Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.NotLoad
        Me.ViewState("VS_IDKey") = ""
        ShowFrObj()
    End Function

    ''' <summary>
    ''' Copies each business-object property into its matching control; ClearLvQrt is the only one
    ''' whose control has the ct prefix instead of txt.
    ''' </summary>
    Private Sub ShowFrObj()
        txtUnIndex.Value = oTdg.UnIndex
        txtUnNo.Value = oTdg.UnNo
        txtProperShpName.Value = oTdg.ProperShpName
        txtPackingGrp.Value = oTdg.PackingGrp
        txtclassOrDiv.Value = oTdg.classOrDiv
        txtSubsidiaryRisk.Value = oTdg.SubsidiaryRisk
        ctClearLvQrt.Value = oTdg.ClearLvQrt
        txtSourcesOfHeat.Value = oTdg.SourcesOfHeat
        txtFoodStuffs.Value = oTdg.FoodStuffs
        txtExtendStowage.Value = oTdg.ExtendStowage
        txtExtendClsOrDiv.Value = oTdg.ExtendClsOrDiv
        txtExtendSegregate.Value = oTdg.ExtendSegregate
        txtFlashPoint.Value = oTdg.FlashPoint
        txtMarinePollute.Value = oTdg.MarinePollute
        txtSpecialProvate.Value = oTdg.SpecialProvate
        txtLimitedQuantity.Value = oTdg.LimitedQuantity
        txtPackingInstruct.Value = oTdg.PackingInstruct
        txtPackingProvide.Value = oTdg.PackingProvide
        txtIbcInstruct.Value = oTdg.IbcInstruct
        txtIbc_Provide.Value = oTdg.Ibc_Provide
        txtTankInstructImo.Value = oTdg.TankInstructImo
        txtTankInstructUn.Value = oTdg.TankInstructUn
        txtTankInstructProvate.Value = oTdg.TankInstructProvate
        txtEMS.Value = oTdg.EMS
        txtMFAG.Value = oTdg.MFAG
        txtStowageAndSegregate.Value = oTdg.StowageAndSegregate
        txtStowageAndObservate.Value = oTdg.StowageAndObservate
        txtRestrictionPport.Value = oTdg.RestrictionPport
        txtRestrictionOperator.Value = oTdg.RestrictionOperator
        txtRestrictionVessel.Value = oTdg.RestrictionVessel
        txtOtherrulePsa.Value = oTdg.OtherrulePsa
        txtOtherruleLpk.Value = oTdg.OtherruleLpk
        txtOtherruleCfr49.Value = oTdg.OtherruleCfr49
        txtOtherruleSrilanka.Value = oTdg.OtherruleSrilanka
        txtOtherruleRemark.Value = oTdg.OtherruleRemark
        txtIMDGCode.Value = oTdg.IMDGCode

    End Sub

    ''' <summary>
    ''' Overwrites every property, UnIndex included, with the posted control values, so the index
    ''' typed in the form becomes the key that gets saved.
    ''' </summary>
    Private Sub SaveToObj()
        oTdg.UnIndex = txtUnIndex.Value
        oTdg.UnNo = txtUnNo.Value
        oTdg.ProperShpName = txtProperShpName.Value
        oTdg.PackingGrp = txtPackingGrp.Value
        oTdg.classOrDiv = txtclassOrDiv.Value
        oTdg.SubsidiaryRisk = txtSubsidiaryRisk.Value
        oTdg.ClearLvQrt = ctClearLvQrt.Value
        oTdg.SourcesOfHeat = txtSourcesOfHeat.Value
        oTdg.FoodStuffs = txtFoodStuffs.Value
        oTdg.ExtendStowage = txtExtendStowage.Value
        oTdg.ExtendClsOrDiv = txtExtendClsOrDiv.Value
        oTdg.ExtendSegregate = txtExtendSegregate.Value
        oTdg.FlashPoint = txtFlashPoint.Value
        oTdg.MarinePollute = txtMarinePollute.Value
        oTdg.SpecialProvate = txtSpecialProvate.Value
        oTdg.LimitedQuantity = txtLimitedQuantity.Value
        oTdg.PackingInstruct = txtPackingInstruct.Value
        oTdg.PackingProvide = txtPackingProvide.Value
        oTdg.IbcInstruct = txtIbcInstruct.Value
        oTdg.Ibc_Provide = txtIbc_Provide.Value
        oTdg.TankInstructImo = txtTankInstructImo.Value
        oTdg.TankInstructUn = txtTankInstructUn.Value
        oTdg.TankInstructProvate = txtTankInstructProvate.Value
        oTdg.EMS = txtEMS.Value
        oTdg.MFAG = txtMFAG.Value
        oTdg.StowageAndSegregate = txtStowageAndSegregate.Value
        oTdg.StowageAndObservate = txtStowageAndObservate.Value
        oTdg.RestrictionPport = txtRestrictionPport.Value
        oTdg.RestrictionOperator = txtRestrictionOperator.Value
        oTdg.RestrictionVessel = txtRestrictionVessel.Value
        oTdg.OtherrulePsa = txtOtherrulePsa.Value
        oTdg.OtherruleLpk = txtOtherruleLpk.Value
        oTdg.OtherruleCfr49 = txtOtherruleCfr49.Value
        oTdg.OtherruleSrilanka = txtOtherruleSrilanka.Value
        oTdg.OtherruleRemark = txtOtherruleRemark.Value
        oTdg.IMDGCode = txtIMDGCode.Value

    End Sub

    ''' <summary>
    ''' Called at the end of every Page_Load; with an empty body it changes nothing.
    ''' </summary>
    Private Sub PrvCheck()
    End Sub
End Class

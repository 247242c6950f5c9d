' Edits one department record through a web form. Page_Load reads the MainKey, MTType and OPType
' request values and, on the first request with a key, loads the record and fills the controls
' through ShowFrObj. A save click runs DoSave: it reloads the record by key, or starts a new one
' when there is no key, then copies the form back through SaveToObj and writes it to the database.
' ViewState "VS_ObjStatus" records whether the object came from a load or is new.
Imports System
Imports AWSysBase
Imports AWWebSvrCtl
Imports System.Web

Public Class MTDepartment
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A fresh instance is made on each request, so DoSave must reload it by key before copying
    ''' form values into it.
    ''' </summary>
    Public oMT As New Tatium.AWSysPrevlige.MTDepartment


    Public lMaintainType As SysConst.MaintainTypeConstants
    ''' <summary>
    ''' For a new record, 0 gives SubLevel 1 and any other value gives SubLevel 2.
    ''' </summary>
    Public lOPType As Integer
#Region " Web 窗体设计器生成的代码 " 

    '该调用是 Web 窗体设计器所必需的。
    Private Sub InitializeComponent()

    End Sub

#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strKey As String
        ' The service is handed to the object before any load or save call in this page.
        oMT.SetService(G_objService)

        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        lMaintainType = CType(CInt(G_objService.SB_MyVal(Request("MTType"))), SysConst.MaintainTypeConstants)
        lOPType = CInt(G_objService.SB_MyVal(Request("OPType")))
        Dim SysObjState As SysConst.SysObjStatusConstants = 0
        ' Controls are filled only on the first request; on postback they keep their posted
        ' values, which SaveToObj reads.
        If Not Page.IsPostBack Then
            If strKey.Length > 0 Then
                If oMT.LoadFromDB(strKey) Then
                    SysObjState = SysConst.SysObjStatusConstants.E_OS_NEWBYLOAD
                    ViewState("VS_ObjStatus") = SysObjState
                    ShowFrObj()
                Else
                    ' When loading fails, the controls stay empty and the object's message is also
                    ' written straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        End If
        ' Runs on every request, so the key field stays locked while an existing record is edited.
        If strKey.Length > 0 Then
            txtDepartmentNo.Locked = True
        End If
        ' Limits the parent lookup to Sublevel 1 departments, the level a new record gets when
        ' OPType is 0.
        mtFatherNo.AttSQL = " And Sublevel=1"

        m_lInputChkIdx = 50003
        PrvCheck()

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Add("title", G_objService.DB_GetFieldCaption(7004009))

    End Sub


#Region "数据库操作"

    Private Function DoSave() As Boolean
        Dim strKey As String
        strKey = G_objService.SB_MyTrim(Request("MainKey"))

        If strKey.Length > 0 Then
            ' The existing record is loaded first so that values not shown on the form keep their
            ' stored contents.
            If oMT.LoadFromDB(strKey) Then

                SaveToObj()
                If oMT.SaveToDB() Then
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.E_OS_NEWBYLOAD
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & Convert.ToString(strKey)
            End If
        Else
            ' With no key the record is new; for example, OPType=1 gives SubLevel 2.
            If Me.lOPType = 0 Then
                oMT.SubLevel = 1
            Else
                oMT.SubLevel = 2
            End If
            SaveToObj()
            If oMT.SaveToDB() Then
                ' With MTType 2, the extra query text becomes "&MTType=2", passed along with the
                ' new DepartmentNo.
                Call Me.PageAfterSaveInit(oMT.DepartmentNo, "&MTType=" & CInt(Me.lMaintainType).ToString, 1)
                Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.E_OS_NEWBYLOAD
            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If

    End Function

    ''' <summary>
    ''' Clears the stored key and resets the status to new, then shows whatever oMT currently holds.
    ''' </summary>
    Private Function DoNew() As Boolean
        Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.E_OS_NEW
        Me.ViewState("VS_IDKey") = ""
        oMT.ObjStatus = 0
        ShowFrObj()

    End Function

#End Region

    Private Sub ShowFrObj()
        txtDepartmentNo.Value = oMT.DepartmentNo
        ctValidFlag.Value = oMT.ValidFlag
        txtDepartmentNameC.Value = oMT.DepartmentNameC
        txtDepartmentNameE.Value = oMT.DepartmentNameE
        txtRemberCode.Value = oMT.RemberCode
        txtNote.Value = oMT.Note
        mtLocatePortNo.Value = oMT.LocatePortNo
        mtCompanyNo.Value = oMT.CompanyNo
        mtLocatePortNo.Value = oMT.LocatePortNo
        txtUSDBankName.Value = oMT.USDBankName
        txtUSDBankCode.Value = oMT.USDBankCode
        txtRMBBankName.Value = oMT.RMBBankName
        txtRMBBankCode.Value = oMT.RMBBankCode
        txtStandarCode.Value = oMT.StandarCode
        ctBaseCurrType.Value = oMT.BaseCurrType
        mtFatherNo.Value = oMT.FatherNo
    End Sub

    ''' <summary>
    ''' Mirrors ShowFrObj in reverse; SubLevel is not on the form and is set only in DoSave for new
    ''' records.
    ''' </summary>
    Private Sub SaveToObj()
        oMT.DepartmentNo = txtDepartmentNo.Value
        oMT.ValidFlag = ctValidFlag.Value
        oMT.RemberCode = txtRemberCode.Value
        oMT.DepartmentNameE = txtDepartmentNameE.Value
        oMT.DepartmentNameC = txtDepartmentNameC.Value
        oMT.Note = txtNote.Value
        oMT.FatherNo = mtFatherNo.Value
        oMT.CompanyNo = mtCompanyNo.Value
        oMT.LocatePortNo = mtLocatePortNo.Value
        oMT.USDBankName = txtUSDBankName.Value
        oMT.USDBankCode = txtUSDBankCode.Value
        oMT.RMBBankName = txtRMBBankName.Value
        oMT.RMBBankCode = txtRMBBankCode.Value
        oMT.StandarCode = txtStandarCode.Value
        oMT.BaseCurrType = ctBaseCurrType.Value
    End Sub

    Private Sub PrvCheck()
        ' Checks rights for both the object and the form under the same privilege number.
        PageChkPrvObject(1403, oMT)
        PageChkPrvForm(1403)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

End Class

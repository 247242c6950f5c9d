' An ASP.NET page for viewing, creating and editing one BCOrder record. On the first load it
' either loads the record for m_lKeyID and copies it into the controls with ShowFrObj, or sets
' defaults for a new record. The save handler copies the controls back with SaveToObj and calls
' SaveToDB. PrvCheck then locks the form when the stored over flag is 1. The page-level oBCOrder
' is created fresh on every request, so each path loads or fills it before using it.
Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO.Directory
Imports System.Math
Partial Public Class BCOrderRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds data only after LoadFromDB or SaveToObj runs in the current request.
    ''' </summary>
    Public oBCOrder As New Tatium.AWWMSMain.BCOrder
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        oBCOrder.SetService(G_objService)
        If Not IsPostBack Then
            ' A key above zero means an existing record is being edited; zero or less means a new
            ' one.
            If m_lKeyID > 0 Then
                If oBCOrder.LoadFromDB(m_lKeyID) Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oBCOrder.ErrorMessage
                    Response.Write(oBCOrder.ErrorMessage)
                End If
            Else
                ' Defaults for a new record are the current time and the person number read from
                ' service parameter 101.
                oBCOrder.MakingDate = Now()
                oBCOrder.MakingPersonNo = G_objService.LG_GetParaStr(101)
                Call ShowFrObj()
            End If
        Else
        End If

        ' Runs on postbacks too, so the cargo picker stays limited to the chosen object's
        ' customer; doubling quotes turns O'Brien into O''Brien inside the SQL literal.
        If mtBCOrderObjectNo.Value.ToString <> "" Then
            mtBCOrderCargoNo.AttSQL = " and CustomerNo='" & Replace(mtBCOrderObjectNo.Value.ToString, "'", "''") & "'"
        End If
        mtBCOrderObjectNo.SelPara = "BCOrderObjectNo"
        m_lInputChkIdx = 45871 '修改单证

        CtlTabExt1.FormPageIndex = 8990
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' Runs after the controls are filled, and reads the flag from the database rather than
        ' from posted values.
        Call PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' The object is new on this postback, so the record is reloaded before form values
            ' overwrite it; if loading fails, nothing is saved.
            If oBCOrder.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oBCOrder.SaveToDB Then
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SOS_Saved
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oBCOrder.ObjStatus)) & "Save Data Error!" & oBCOrder.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oBCOrder.ErrorMessage & "Key=" & CStr(m_lKeyID)
            End If
        Else
            SaveToObj()
            If oBCOrder.SaveToDB() Then
                ' A new record gets its key from SaveToDB, and that BCOrderID is passed on as a
                ' string.
                PageAfterSaveInit(CStr(oBCOrder.BCOrderID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oBCOrder.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        mtBCOrderObjectNo.Value = oBCOrder.BCOrderObjectNo
        mtBCOrderCargoNo.Value = oBCOrder.BCOrderCargoNo
        txtBCOrderNote.Value = oBCOrder.BCOrderNote
        nmMakeCount.Value = oBCOrder.MakeCount
        dtMakingDate.Value = oBCOrder.MakingDate
        mtMakingPersonNo.Value = oBCOrder.MakingPersonNo
        mtDepartmentNo.Value = oBCOrder.DepartmentNo
        ctBCOrderOverFlag.Value = oBCOrder.BCOrderOverFlag
        dtBCOrderOverDate.Value = oBCOrder.BCOrderOverDate
        mtBCOrderOverPersonNo.Value = oBCOrder.BCOrderOverPersonNo
        dtBCOrderDate.Value = oBCOrder.BCOrderDate
        txtBCOrderCode.Value = oBCOrder.BCOrderCode
        txtBCOrderFlowNo.Value = oBCOrder.BCOrderFlowNo
    End Sub
    Private Sub SaveToObj()
        oBCOrder.BCOrderObjectNo = mtBCOrderObjectNo.Value
        oBCOrder.BCOrderCargoNo = mtBCOrderCargoNo.Value
        oBCOrder.BCOrderNote = txtBCOrderNote.Value
        oBCOrder.MakeCount = CInt(nmMakeCount.Value)
        oBCOrder.MakingDate = dtMakingDate.Value
        oBCOrder.MakingPersonNo = mtMakingPersonNo.Value
        oBCOrder.DepartmentNo = mtDepartmentNo.Value
        oBCOrder.BCOrderOverFlag = ctBCOrderOverFlag.Value
        oBCOrder.BCOrderOverDate = dtBCOrderOverDate.Value
        oBCOrder.BCOrderOverPersonNo = mtBCOrderOverPersonNo.Value
        oBCOrder.BCOrderCode = txtBCOrderCode.Value
        oBCOrder.BCOrderDate = dtBCOrderDate.Value
        oBCOrder.BCOrderFlowNo = txtBCOrderFlowNo.Value
    End Sub

    Private Sub PrvCheck()
        If m_lKeyID > 0 Then
            ' A local object shadows the field, so this check leaves the page's copy untouched.
            Dim oBCOrder As New Tatium.AWWMSMain.BCOrder
            oBCOrder.SetService(G_objService)
            If oBCOrder.LoadFromDB(m_lKeyID) Then
                ' A flag of 1 marks the order as finished, and the form becomes read-only.
                If oBCOrder.BCOrderOverFlag = 1 Then
                    Call PageLockForm()
                End If
            End If
        End If
    End Sub

End Class

Imports AWSysBase.SysConst
Imports AWSysBase.Sys_Fld_Index
Imports AWSvcMain
Imports Tatium.AWTruckMain
Imports AWSysBase
Imports AWWebSvrCtl.SysDataConvert
Imports AWWebSvrCtl.CustomControls
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
''' <summary>
''' Registration page for an order bill. The first request shows the bill's fields, or a blank form
''' when no key is given. The save click copies the form back into the bill, switches WebMBLFlag
''' from 0 to 1 and stores the bill.
''' </summary>
Public Class TMSOrderRecregistration
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Each request builds a new page instance, so this object does not carry over from Page_Load
    ''' to the save click. The click handler therefore reloads the bill from the database before
    ''' copying form values onto it.
    ''' </summary>
    Public oOBL As New TrkOrderBill
    Private Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' SetService runs before any LoadFromDB or SaveToDB call on oOBL, whether in Page_Load or
        ' in the click handler.
        oOBL.SetService(G_objService)
        Dim iBtnDisFrom As AWSysBase.SysConst.SysObjStatusConstants = 0
        If Page.IsPostBack = False Then
            ' A positive m_lKeyID means an existing bill is edited. Zero or less means a new bill,
            ' so the form is filled from the empty object.
            If m_lKeyID > 0 Then
                iBtnDisFrom = SysConst.SysObjStatusConstants.iBTN_DISPLAY_CHECKING
                ViewState("VS_ObjStatus") = iBtnDisFrom
                If oOBL.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    ' A failed load stores the message in m_strErrorMsg and also writes the raw
                    ' error text into the response.
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                    Response.Write(oOBL.ErrorMessage)
                End If
            Else
                ShowFrObj()

            End If
        End If
        ' The captions sit outside the IsPostBack check, so they are set again on every request,
        ' postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008) '保存
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009) '保存

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            If oOBL.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                ' WebMBLFlag guards against registering a bill twice. On a first click the flag is
                ' 0, is set to 1 and saved. A later click loads 1 and gets the "已回单" error without
                ' saving.
                If oOBL.Obj_OrderBill.WebMBLFlag = 0 Then
                    oOBL.Obj_OrderBill.WebMBLFlag = 1
                    If oOBL.SaveToDB Then
                        ' After a successful save the stored page status switches to display mode,
                        ' and the script closes the window.
                        ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.iBUTTON_FROMDISPLAY
                        Response.Write("<script>alert('登记成功');window.close();</script>")
                    Else
                        m_strErrorMsg = "objStatus=" & Convert.ToString(oOBL.ObjStatus) & "Save Data Error!" & oOBL.ErrorMessage
                    End If
                Else
                    m_strErrorMsg = "Save Data Error!已回单"

                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oOBL.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else '新建
            ' SaveToObj runs first so the form values are on the object. The fixed type codes and
            ' the flow number from FL_GenerateFlowNo are then added before the first save.
            SaveToObj()
            oOBL.Obj_OrderBill.OBLInnerType = 182
            oOBL.Obj_OrderBill.WholePartType = 1101
            oOBL.Obj_OrderBill.AirSeaType = 40
            oOBL.Obj_OrderBill.OrderBillCode = G_objService.FL_GenerateFlowNo(1300, "")
            '----------先保存------------------------------------------------------2023.4.30增加判断 回单状态 如果已回单不允许修改
            If oOBL.Obj_OrderBill.WebMBLFlag = 0 Then
                oOBL.Obj_OrderBill.WebMBLFlag = 1
                If oOBL.SaveToDB Then
                    ' PageAfterSaveInit receives the OrderBillID held by the object after SaveToDB
                    ' succeeds.
                    Call PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)
                    Response.Write("<script>alert('登记成功');window.close();</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oOBL.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data Error!已回单"
            End If

        End If
    End Sub

    Private Sub ShowFrObj()
        txtOrderAgentNo.Value = oOBL.Obj_OrderBill.OrderAgentNo
        ' The operator and the time come from the login parameter and the server clock, not from
        ' the bill. Every display resets them, and SaveToObj then writes them into the bill.
        mtWebMBLPersonNo.Value = G_objService.LG_GetParaStr(101) '操作人
        dtWebMBLDate.Value = Now '发生时间
        txtTrcMBadNote.Value = oOBL.Obj_OrderBill.TrcMBadNote '备注

    End Sub

    Private Sub SaveToObj()
        oOBL.Obj_OrderBill.OrderAgentNo = txtOrderAgentNo.Value
        oOBL.Obj_OrderBill.WebMBLPersonNo = mtWebMBLPersonNo.Value
        oOBL.Obj_OrderBill.WebMBLDate = dtWebMBLDate.Value
        oOBL.Obj_OrderBill.TrcMBadNote = txtTrcMBadNote.Value

    End Sub
End Class


''' <summary>
''' Returns the rows for a FormIndex as a JSON array. It writes "[]" when the index is not positive
''' or when any step fails.
''' </summary>
Public Class SysBase_SysData_GetDataFormIndex
    Inherits AWWebSvrCtl.SysPageBase

    Private objData As DataTable = New DataTable

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any runtime error jumps to L0, which logs the error and answers "[]".
        On Error GoTo L0

        Dim oData As AWSysBase.SysFormList = New AWSysBase.SysFormList()
        oData.SetService(G_objService)
        ' AttSQL is trimmed, Base64-decoded and then passed through SB_CheckAttSQL. Unlike
        ' GetDataFormList, it is not URL-decoded.
        Dim sAttSQL As String = G_objService.SB_CheckAttSQL(G_objService.SB_Base64Decode(G_objService.SB_MyTrim(Request.QueryString("AttSQL"))))
        Dim lFormIndex As Integer = G_objService.SB_MyVal(Request.QueryString("FormIndex"))
        If lFormIndex > 0 Then
            oData.GetDataTableList(lFormIndex, sAttSQL, objData, 0, False)
            Response.Write(GetJsonData(False))
        Else
            Response.Write("[]")
        End If
        ' The handler is switched off first, so ending the response on the success path is not
        ' routed into the L0 error block.
        On Error GoTo 0
        Response.End()
L0:
        G_objService.Sys_WriteDebug("GetDataFormList Load Error", Err.Description)
        Response.Write("[]")
        Response.End()
    End Sub

    ''' <summary>
    ''' When bSetMainID is set, the first column is renamed MAINID. Page_Load passes False, so the
    ''' column names stay as they are.
    ''' </summary>
    Protected Function GetJsonData(ByVal bSetMainID As Boolean)
        Dim dt As DataTable = Nothing
        If objData IsNot Nothing Then
            dt = objData
        Else
            Return "[]"
        End If
        If dt IsNot Nothing Then
            If bSetMainID And dt.Columns.Count > 0 Then dt.Columns(0).ColumnName = "MAINID" '设置第一个字段为MAINID
            Return DtToJson(dt)
        Else
            Return "[]"
        End If
    End Function
    ''' <summary>
    ''' Each row becomes a dictionary mapping column name to string. String columns are trimmed and
    ''' the trimmed value is written back into the table. A row with Code " A1 " and Qty 5 gives
    ''' {"Code":"A1","Qty":"5"}. DBNull values become "". Raising MaxJsonLength lets large tables
    ''' serialize.
    ''' </summary>
    Public Function DtToJson(dt As DataTable) As String
        Dim serializer As New JavaScriptSerializer()
        serializer.MaxJsonLength = Int32.MaxValue
        Dim listRows As New ArrayList()
        For Each row As DataRow In dt.Rows
            Dim dict As New Dictionary(Of String, [Object])()
            For Each col As DataColumn In dt.Columns
                If col.DataType Is Type.GetType("System.String") Then
                    row(col.ColumnName) = row(col.ColumnName).ToString().Trim()
                End If
                dict.Add(col.ColumnName, row(col.ColumnName).ToString())
            Next
            listRows.Add(dict)
        Next
        Return serializer.Serialize(listRows)
    End Function


End Class

''' <summary>
''' Writes list data for a FormListIndex, either as XML or as month-grouped data. It can optionally
''' wrap the output in an XML island.
''' </summary>
Public Class GetDataFormList
    Inherits AWWebSvrCtl.SysPageBase
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '本页面不检查登录：可供外部调用
        m_bCheckLogin = False
        Dim lFormListIndex As Integer = G_objService.SB_MyVal(Request.QueryString("FormListIndex"))
        Dim sAttSQL As String = G_objService.SB_MyTrim(Request.QueryString("AttSQL"))
        Dim lHeader As Integer = G_objService.SB_MyVal(Request.QueryString("XMLHeader"))
        Dim iGridType As Integer = G_objService.SB_MyVal(Request.QueryString("GridType"))
        ' A non-empty AttSQL is Base64-decoded, then URL-decoded, then checked. An empty value is
        ' passed on unchanged.
        If sAttSQL.Length > 0 Then
            sAttSQL = G_objService.SB_Base64Decode(sAttSQL)
            sAttSQL = G_objService.SB_CheckAttSQL(System.Web.HttpUtility.UrlDecode(sAttSQL))
        End If
        ' An index that is not positive, or a list that fails to load, jumps to PageExit and ends
        ' with an empty response.
        If lFormListIndex <= 0 Then GoTo PageExit
        Dim oX As AWSysBase.SysFormList = New AWSysBase.SysFormList()
        oX.SetService(G_objService)
        If oX.LoadFormList(lFormListIndex) = False Then GoTo PageExit

        ' The open and close tags are written only when XMLHeader is positive. The closing tag is
        ' written even if the month data failed to load.
        If lHeader > 0 Then Response.Write("<xml id='xmlDataListViewMy'>")
        ' GridType 0 uses GetXMLList. Any other value uses SysMonthGrpRun, whose MonthData is
        ' written only when LoadMonthData returns True.
        If iGridType = 0 Then
            Response.Write(oX.GetXMLList(lFormListIndex, sAttSQL, 0, True))
        Else
            Dim oSysMonGRUN As New AWSysMonthGrp.SysMonthGrpRun
            oSysMonGRUN.SetService(G_objService)
            If oSysMonGRUN.LoadMonthData(lFormListIndex, sAttSQL) Then Response.Write(oSysMonGRUN.MonthData)
        End If
        If lHeader > 0 Then Response.Write("</xml>")
PageExit:
        Response.End()
    End Sub
End Class

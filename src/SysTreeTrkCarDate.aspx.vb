' Marks one or more truck car bills as departed, taking comma-separated bill IDs from the
' TrkCarBillID request value. Page_Load reads that list on every request and, on first load only,
' fills the departure date with the current time when IDs are present. Saving walks the list,
' setting each car bill's status and actual departure date, then sets every linked truck bill to
' status flag 2 with the same date. On success, a script shows an alert, then refreshes and closes
' the dialog.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class SysTreeTrkCarDate
    Inherits AWWebSvrCtl.SysPageBase

    Public bOK As Boolean = False
    Dim lTrkBillID As Integer = -1
    Dim lBadType As Integer = -1
    Public strTrkCarBillID As String = ""
    Public lOK As Integer = 0

#Region " Web Form Designer Generated Code "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求此方法调用
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' strTrkCarBillID is re-read on every request, including postbacks, because DoSave depends on
    ''' it when the save button posts back.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, Me.Load
        '在此处放置初始化页的用户代码

        strTrkCarBillID = G_objService.SB_MyTrim(Me.Request("TrkCarBillID"))

        If Page.IsPostBack = False Then
            'display here
            If strTrkCarBillID.Length > 0 Then
                dtCarActDepartDate.Value = Now
            End If
        End If

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)                          '保存
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)            '保存

    End Sub

    ''' <summary>
    ''' When DoSave returns False, no script is written, so the dialog stays open.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If DoSave() = False Then Exit Sub

        Response.Write("<script>alert('Save Successfully!');G_DialogRefresh();G_DialogClose();</script>")
    End Sub

    Private Function DoSave() As Boolean
        Dim i As Integer
        Dim objBill As New Tatium.AWTruckMain.TrkCarBill
        objBill.SetService(G_objService)

        Dim objSvcTruckBill As New AWFMSMain.SvcTruckBill
        objSvcTruckBill.SetService(G_objService)

        Dim iCount As Integer = G_objService.SB_SeperateGetCount(strTrkCarBillID, ",")
        Dim strTrkCarBillID1 As Integer
        Dim lSQL As String
        Dim lTable1 As DataTable
        Dim iTruckBillID As Integer

        For i = 1 To iCount
            strTrkCarBillID1 = CInt(G_objService.SB_SeperateGetItem(strTrkCarBillID, i, ","))

            If objBill.LoadFromDB(strTrkCarBillID1) = True Then
                objBill.CarBillStatus = 1
                objBill.CarActDepartDate = Me.dtCarActDepartDate.Value

                'update data.
                objBill.SaveToDB()
            Else
                ' A missing bill stops the loop here, while bills saved earlier in the list stay
                ' saved.
                m_strErrorMsg = "未找到车辆信息"
                Return False
            End If

            lSQL = ""
            lSQL = "Select TruckBillID From SvcTruckBill Where CarBillID=" & CStr(strTrkCarBillID1)
            lTable1 = G_objService.DB_ExecSelectSQLTable(lSQL, False)

            If Not lTable1 Is Nothing Then
                If lTable1.Rows.Count > 0 Then
                    For Each lRow As DataRow In lTable1.Rows
                        iTruckBillID = CInt(G_objService.SB_MyVal(lRow.Item("TruckBillID")))
                        ' Truck bills that fail to load are skipped silently, and the loop
                        ' continues.
                        If objSvcTruckBill.LoadFromDB(iTruckBillID) = True Then
                            objSvcTruckBill.StatusTruckFlag = 2
                            objSvcTruckBill.ActDepDate = dtCarActDepartDate.Value
                            objSvcTruckBill.SaveToDB()
                        End If
                    Next
                End If
            End If


        Next

        ' lOK becomes 1 only after every ID in the list has been processed.
        lOK = 1

        Return True
    End Function

End Class

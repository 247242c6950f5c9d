' Sets the save button's caption and tooltip from field-caption lookups when the page loads. On a
' save click, it walks every grid row and saves each row that has a non-blank worker number and a
' positive worker count as a WMSUseWorker record. The inner type and main ID for each record come
' from the request, not the grid.
Imports Microsoft.Win32
Imports System
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports ADODB
Imports AWSysBase.CreditMng
Imports AWSysBase.MenuFuncClass
Imports AWWebSvrCtl.PageBase
Imports AWSysBase.PreviligeClass
Imports AWSysBase.StaffMng
Imports AWSysBase.Utility
Imports AWSysBase.Workflow
Imports AWSysMonthGrp.MonthlyBalance
Imports AWFinMain.JournalClass
Imports AWFMSMain.CostAccountClass
Imports FRMMain.ReportClass
Imports AWFinance.FACommon
Imports AWConYard.ConYardClass
Imports Tatium.AWWMSMain

Public Class WMSQuickWorker
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Starts False and becomes True only when the save loop finishes without an exception.
    ''' </summary>
    Public bOK As Boolean = False

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008) '保存工作事件
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        SaveFeeToDB()
        bOK = True
    End Sub
    Private Sub SaveFeeToDB()
        Dim objTrace As New WMSUseWorker
        objTrace.SetService(G_objService)

        Dim nRow As Integer
        For nRow = 0 To CtlGridEdit1.Rows - 1
            ' Both tests are always evaluated because the code uses And, not AndAlso; a row with
            ' WorkerNo "W01" and WorkerCount "0" is skipped.
            If G_objService.SB_MyTrim(CtlGridEdit1.CellData(nRow, CtlGridEdit1.CvtColNameToIdx("WorkerNo"))).Length > 0 And
                G_objService.SB_MyVal(CtlGridEdit1.CellData(nRow, CtlGridEdit1.CvtColNameToIdx("WorkerCount"))) > 0 Then
                ' One WMSUseWorker instance is reused for all rows, so it is cleared before each
                ' qualifying row is filled.
                objTrace.ClearData(False)

                objTrace.WKInnerType = CInt(G_objService.SB_MyVal(Request("InnerType")))
                objTrace.WKMainID = CInt(G_objService.SB_MyVal(Request("MainID")))


                ' Each optional column is copied only when the grid has it, since a missing column
                ' gives an index below zero.
                If CtlGridEdit1.CvtColNameToIdx("WorkerType") >= 0 Then
                    objTrace.WorkerType = CInt(G_objService.SB_MyVal(CtlGridEdit1.CellData(nRow, CtlGridEdit1.CvtColNameToIdx("WorkerType"))))
                End If
                If CtlGridEdit1.CvtColNameToIdx("WorkerNo") >= 0 Then
                    objTrace.WorkerNo = CStr(CtlGridEdit1.CellData(nRow, CtlGridEdit1.CvtColNameToIdx("WorkerNo")))
                End If


                If CtlGridEdit1.CvtColNameToIdx("WorkerCount") >= 0 Then
                    ' Converted to Decimal, so a fractional count such as 1.5 is kept, while
                    ' WorkerType is taken as an Integer.
                    objTrace.WorkerCount = CDec(G_objService.SB_MyVal(CtlGridEdit1.CellData(nRow, CtlGridEdit1.CvtColNameToIdx("WorkerCount"))))
                End If
                If CtlGridEdit1.CvtColNameToIdx("WorkerNote") >= 0 Then
                    objTrace.WorkerNote = CStr(CtlGridEdit1.CellData(nRow, CtlGridEdit1.CvtColNameToIdx("WorkerNote")))
                End If
                objTrace.SaveToDB()



            End If

        Next

    End Sub

End Class

' Bulk edits the fee lines of one fee group in an editable grid. Page_Load limits the grid to the
' group number from the request and looks up the group's type. It also sets column defaults,
' client-side unit scripts and twenty blank rows. The save handler walks every grid row with one
' reused TsInputFee object. It updates rows whose key column is zero or more and inserts rows with
' a lower key that name a fee type. It stops at the first failed save and closes the window only
' when every row has saved.
Imports System.Web.UI.Page
Imports AWSvcMain
Imports ADODB
Imports AWSysBase

Public Class TsFeeQuick
    Inherits AWWebSvrCtl.SysPageBase
    Dim strKey As String
    ''' <summary>
    ''' Stays -1 when the group number matches no MTFeeGroup row; otherwise it holds that row's
    ''' FeeGroupType.
    ''' </summary>
    Public lMyFeeGroupType As Integer = -1

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The group number from the OBLID request value filters the grid and the group lookup, and
        ' it is stamped on every saved fee line.
        strKey = G_objService.SB_MyTrim(Request("OBLID"))
        ' Defaults for new grid rows; columns are found by name, so these lines do not depend on
        ' column order.
        CtlGridEdit1.ColDefault(CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = 1
        CtlGridEdit1.ColDefault(CtlGridEdit1.CvtColNameToIdx("UnitType")) = 12

        ' Single quotes are doubled, so a group number such as AB'C becomes AB''C inside the SQL
        ' literal.
        Dim sSQL As String = "Select * from MTFeeGroup where FeeGroupNo='" & Replace(strKey, "'", "''") & "'"
        Dim rsFeeGr1 As New Recordset
        rsFeeGr1 = G_objService.DB_ExecSelectSQL(sSQL, False)
        If Not rsFeeGr1.EOF Then
            ' Only the first matching row is read.
            lMyFeeGroupType = G_objService.SB_MyVal(rsFeeGr1.Fields("FeeGroupType").Value)
        End If

        ' Extra condition appended to the grid's own query, with the same quote doubling, so only
        ' this group's fee lines appear.
        CtlGridEdit1.AttSQL = " and FeeGroupNo='" & Replace(strKey, "'", "''") & "'"
        ' If UnitType and UnitType1 sat at columns 5 and 6, this would give
        ' onchange|OnChangeUnit(%ROW%,5,6). The %ROW% placeholder is kept as text. The same
        ' handler goes on both unit columns, so a change in either passes both indices.
        Dim strScript As String = "onchange|OnChangeUnit(%ROW%," & CtlGridEdit1.CvtColNameToIdx("UnitType") & "," & CtlGridEdit1.CvtColNameToIdx("UnitType1") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnitType")) = strScript
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnitType1")) = strScript
        ' Twenty empty rows are offered for entering new fee lines.
        CtlGridEdit1.NewRowCount = 20
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim oTsInputFee As New TsInputFee
        oTsInputFee.SetService(G_objService)
        Dim iRow As Integer = 0
        ' Rows is a count, so the last index is Rows - 1; the blank rows are included and filtered
        ' below.
        Dim iTotalRows As Integer = CtlGridEdit1.Rows - 1

        For iRow = 0 To iTotalRows
            ' Column 0 holds the fee line key, and a value of zero or more is treated as an
            ' existing record.
            If G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, 0)) >= 0 Then
                ' If the key loads no record, the row is skipped without any message and the loop
                ' goes on.
                If oTsInputFee.LoadFromDB(CInt(CtlGridEdit1.CellData(iRow, 0))) Then
                    oTsInputFee.FeeTypeNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")))
                    ' Logs the department loaded from the database, since DepartmentNo is
                    ' overwritten from the grid further down.
                    G_objService.Sys_WriteDebug(0, oTsInputFee.DepartmentNo)
                    oTsInputFee.DefObjectNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("DefObjectNo")))
                    oTsInputFee.FeeObjectType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("FeeObjectType")))
                    oTsInputFee.FeePayType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("FeePayType")))
                    oTsInputFee.CurrencyType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("CurrencyType")))
                    oTsInputFee.CreditDebitType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("CreditDebitType")))
                    oTsInputFee.AccountType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("AccountType")))
                    oTsInputFee.UnitPrice = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("UnitPrice")))
                    oTsInputFee.UnitPriceCC = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("UnitPriceCC")))
                    oTsInputFee.UnitType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("UnitType")))
                    oTsInputFee.MinFee = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("MinFee")))
                    oTsInputFee.DepartmentNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("DepartmentNo")))
                    oTsInputFee.UnitType1 = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("UnitType1")))
                    oTsInputFee.CarType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("CarType")))
                    oTsInputFee.TaxAmount = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("TaxAmount")))
                    ' Day counts are rounded to three decimals, so 2.34567 becomes 2.346.
                    oTsInputFee.StkFromDayCount = Math.Round(G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("StkFromDayCount"))), 3)
                    oTsInputFee.StkToDayCount = Math.Round(G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("StkToDayCount"))), 3)
                    oTsInputFee.Note = G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("Note")))
                    oTsInputFee.InputFeeType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("InputFeeType")))
                    ' The group number always comes from the request, not the grid, so this page
                    ' cannot move a line to another group.
                    oTsInputFee.FeeGroupNo = strKey
                    ' A failed save is reported and stops the loop, leaving the window open.
                    If oTsInputFee.SaveToDB() Then
                        'Save OK
                    Else
                        'save Error
                        Response.Write("<script>alert('Save failed.');</script>")
                        ' Rows saved before the failing one stay saved, because nothing in this
                        ' handler undoes them.
                        Exit Sub
                    End If
                Else
                    'do not find this fee
                End If
            Else
                ' For a key below zero, a new line is inserted only when a fee type was entered,
                ' which skips unused blank rows.
                If G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo"))) <> "" Then
                    ' The object is reused for every row, so it is cleared here to keep values
                    ' from an earlier row out of this insert.
                    oTsInputFee.ClearData(False)
                    oTsInputFee.FeeTypeNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")))
                    oTsInputFee.DefObjectNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("DefObjectNo")))
                    oTsInputFee.FeeObjectType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("FeeObjectType")))
                    oTsInputFee.FeePayType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("FeePayType")))
                    oTsInputFee.CurrencyType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("CurrencyType")))
                    oTsInputFee.CreditDebitType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("CreditDebitType")))
                    oTsInputFee.AccountType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("AccountType")))
                    oTsInputFee.UnitPrice = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("UnitPrice")))
                    oTsInputFee.UnitPriceCC = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("UnitPriceCC")))
                    oTsInputFee.UnitType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("UnitType")))
                    oTsInputFee.MinFee = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("MinFee")))
                    oTsInputFee.UnitType1 = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("UnitType1")))
                    oTsInputFee.CarType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("CarType")))
                    oTsInputFee.DepartmentNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("DepartmentNo")))
                    oTsInputFee.TaxAmount = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("TaxAmount")))
                    oTsInputFee.StkFromDayCount = Math.Round(G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("StkFromDayCount"))), 3)
                    oTsInputFee.StkToDayCount = Math.Round(G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("StkToDayCount"))), 3)
                    oTsInputFee.Note = G_objService.SB_MyTrim(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("Note")))
                    oTsInputFee.InputFeeType = G_objService.SB_MyVal(CtlGridEdit1.CellData(iRow, CtlGridEdit1.CvtColNameToIdx("InputFeeType")))
                    oTsInputFee.FeeGroupNo = strKey

                    If oTsInputFee.SaveToDB() Then
                        'Save OK
                    Else
                        'save Error
                        Response.Write("<script>alert('Save failed.');</script>")
                        ' The insert path fails the same way as the update path: it shows an alert
                        ' and leaves the handler without closing the window.
                        Exit Sub
                    End If

                End If
            End If
        Next
        ' The window closes after the loop once every row has saved.
        Response.Write("<script>window.close();</script>")

    End Sub

End Class

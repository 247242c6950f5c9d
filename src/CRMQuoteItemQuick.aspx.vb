Option Strict Off
Option Explicit On

Imports AWWebSvrCtl
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
''' <summary>
''' Lets a user enter or copy several line items for one quotation and save them in one step.
''' Page_Load reads the target quotation key from the query string. When a new history number
''' appears in mtQuotationHistoryNo, it refills the grid with that earlier quotation's items; on the
''' first request it adds ten rows instead. ASP.NET runs Page_Load before BtnSave_ServerClick, so
''' the key is already set when the save handler writes every grid row under it and then closes the
''' window. The last copied history number is kept in ViewState between requests.
''' </summary>
Public Class CRMQuoteItemQuick
    Inherits SysPageBase
    ''' <summary>
    ''' Quotation key from the query string, set on every request and stamped onto each saved item.
    ''' </summary>
    Dim lQuotedPriceID As Integer
    Public lMyFeeGroupType As Integer = -1
    Dim strQuotationHistoryNo As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Set again on each postback, because page fields do not survive between requests.
        lQuotedPriceID = G_objService.SB_MyTrim(Request("QuotedPriceID"))
        strQuotationHistoryNo = mtQuotationHistoryNo.Value
        Dim objQuoteItem As New AWCRMBase.CRMQuoteItem
        objQuoteItem.SetService(G_objService)
        Dim objQuote As New AWCRMBase.CRMQuote
        objQuote.SetService(G_objService)
        '或取来自供应商报价
        strQuotationHistoryNo = mtQuotationHistoryNo.Value
        ' Comparing with ViewState copies the items only when the number changes. For example,
        ' after entering 57 the grid is filled and "57" is stored, so a later postback that still
        ' shows 57 keeps the user's edits.
        If strQuotationHistoryNo.Length > 0 And ViewState("QuotationHistoryNo") <> strQuotationHistoryNo Then
            Dim strSQL As String = ""
            Dim tblData As DataTable = Nothing
            Dim lHistoryID As Integer = 0
            ' Text that is not a number leaves the key at 0.
            Integer.TryParse(strQuotationHistoryNo, lHistoryID)
            ' The key is a parsed Integer, so only a number is put into the query text.
            strSQL = "select QuoteItemName,CRMQuoteItemBMR,ServicesAvailable,UnitType,UnitPrice,CRMQuoteItemNote,AfterTaxUnitPrice,TaxRate from CRMQuoteItem left join   CRMQuote on CRMQuote.QuotedPriceID=CRMQuoteItem.QuotedPriceID where CRMQuoteItem.QuotedPriceID=" & lHistoryID
            tblData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            ' Empties the grid first, so the copied items replace the old rows rather than adding
            ' to them.
            CtlGridEdit1.ClearGridCtl(0)
            Dim iRecord As Integer
            For iRecord = 0 To tblData.Rows.Count - 1
                ' Each new row is the last one, so Rows - 1 is the index that the following cells
                ' fill.
                CtlGridEdit1.AddRow()
                CtlGridEdit1.CellData(CtlGridEdit1.Rows - 1, CtlGridEdit1.CvtColNameToIdx("QuoteItemName")) = G_objService.SB_MyTrim(tblData.Rows(iRecord).Item("QuoteItemName"))
                CtlGridEdit1.CellData(CtlGridEdit1.Rows - 1, CtlGridEdit1.CvtColNameToIdx("CRMQuoteItemBMR")) = G_objService.SB_MyTrim(tblData.Rows(iRecord).Item("CRMQuoteItemBMR"))
                CtlGridEdit1.CellData(CtlGridEdit1.Rows - 1, CtlGridEdit1.CvtColNameToIdx("ServicesAvailable")) = G_objService.SB_MyTrim(tblData.Rows(iRecord).Item("ServicesAvailable"))
                ' Unit type, unit price, after-tax price and tax rate are read as numbers; the
                ' name, description and notes are read as trimmed text.
                CtlGridEdit1.CellData(CtlGridEdit1.Rows - 1, CtlGridEdit1.CvtColNameToIdx("UnitType")) = G_objService.SB_MyVal(tblData.Rows(iRecord).Item("UnitType"))
                CtlGridEdit1.CellData(CtlGridEdit1.Rows - 1, CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = G_objService.SB_MyVal(tblData.Rows(iRecord).Item("UnitPrice"))
                CtlGridEdit1.CellData(CtlGridEdit1.Rows - 1, CtlGridEdit1.CvtColNameToIdx("CRMQuoteItemNote")) = G_objService.SB_MyTrim(tblData.Rows(iRecord).Item("CRMQuoteItemNote"))
                CtlGridEdit1.CellData(CtlGridEdit1.Rows - 1, CtlGridEdit1.CvtColNameToIdx("AfterTaxUnitPrice")) = G_objService.SB_MyVal(tblData.Rows(iRecord).Item("AfterTaxUnitPrice"))
                CtlGridEdit1.CellData(CtlGridEdit1.Rows - 1, CtlGridEdit1.CvtColNameToIdx("TaxRate")) = G_objService.SB_MyVal(tblData.Rows(iRecord).Item("TaxRate"))
            Next
            ' Saved only after the copy finishes, so the next postback can tell that this number
            ' was already loaded.
            ViewState("QuotationHistoryNo") = strQuotationHistoryNo
        Else

        End If

        ' On the first request the grid gets ten rows for typing new items; postbacks keep the
        ' rows already in the grid.
        If IsPostBack = False Then
            Dim i As Integer
            For i = 0 To 9
                CtlGridEdit1.AddRow()
                If lQuotedPriceID.ToString <> "" Then
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("QuotationHistoryNo")) = objQuote.QuotationHistoryNo
                Else

                End If
            Next
        End If

        ' The button's caption and tooltip come from the caption table by numeric ID, on every
        ' request.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' One item object is reused for every row of the grid.
        Dim objQuoteItem As New AWCRMBase.CRMQuoteItem
        objQuoteItem.SetService(G_objService)
        Dim i As Integer = 0
        For i = 0 To CtlGridEdit1.Rows - 1
            ' Rows whose first column converts to zero or more are treated as keys of stored
            ' items: they are loaded, overwritten with the grid values and saved. A row whose key
            ' fails to load is skipped.
            If G_objService.SB_MyVal(CtlGridEdit1.CellData(i, 0)) >= 0 Then
                If objQuoteItem.LoadFromDB(CtlGridEdit1.CellData(i, 0)) Then
                    objQuoteItem.QuoteItemName = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("QuoteItemName")))
                    objQuoteItem.CRMQuoteItemBMR = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CRMQuoteItemBMR")))
                    objQuoteItem.ServicesAvailable = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ServicesAvailable")))
                    objQuoteItem.UnitType = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitType")))
                    objQuoteItem.UnitPrice = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitPrice")))
                    objQuoteItem.CRMQuoteItemNote = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CRMQuoteItemNote")))
                    objQuoteItem.AfterTaxUnitPrice = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AfterTaxUnitPrice")))
                    objQuoteItem.TaxRate = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxRate")))
                    ' Every saved row is attached to the quotation from the query string, even
                    ' when it was copied from a history quotation.
                    objQuoteItem.QuotedPriceID = lQuotedPriceID
                    If objQuoteItem.SaveToDB Then

                    End If
                End If
            Else
                ' Rows with no key are inserted only when they have a name, so blank rows are
                ' ignored.
                If G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("QuoteItemName"))) <> "" Then
                    ' Clears the reused object before it is filled, so it is saved as a new item.
                    objQuoteItem.ClearData(False)
                    objQuoteItem.QuoteItemName = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("QuoteItemName")))
                    objQuoteItem.CRMQuoteItemBMR = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CRMQuoteItemBMR")))
                    objQuoteItem.ServicesAvailable = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ServicesAvailable")))
                    objQuoteItem.UnitType = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitType")))
                    objQuoteItem.UnitPrice = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitPrice")))
                    objQuoteItem.CRMQuoteItemNote = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CRMQuoteItemNote")))
                    objQuoteItem.AfterTaxUnitPrice = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AfterTaxUnitPrice")))
                    objQuoteItem.TaxRate = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxRate")))
                    objQuoteItem.QuotedPriceID = lQuotedPriceID
                    If objQuoteItem.SaveToDB Then

                    End If
                End If
            End If
        Next

        ' After all rows are processed, a script written into the response closes the popup
        ' window.
        Response.Write("<script>window.close();</script>")
    End Sub

End Class

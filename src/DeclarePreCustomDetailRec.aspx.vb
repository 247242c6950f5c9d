' Edits one detail line of a pre-customs bill through an AWFMSMain.SvcPreCusDetail object. On a
' first request with a positive m_lKeyID, the record is loaded and copied into the form by
' ShowData. On save, a new service object is loaded again, or for a new line is given the bill ID
' from m_lFatherID. SaveData then fills it from the form, SaveToDB writes it, and the resulting ID
' goes to PageAfterSaveInit. Load and save failures are reported through m_strErrorMsg, with the
' service's ErrorMessage appended. ShowData and SaveData map the same fifteen fields in opposite
' directions.
Imports Newtonsoft.Json
Imports AWFMSMainBase
Partial Public Class DeclarePreCustomDetailRec
    Inherits AWWebSvrCtl.SysPageBase

#Region "Html Control"

#End Region

    ''' <summary>Opens the line of MainKey (a new line of the bill FatherKey without it).</summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Postbacks skip the load so the values the user typed stay in the controls. A key of zero
        ' or less marks a new line, and the form is left empty.
        If IsPostBack OrElse m_lKeyID <= 0 Then Exit Sub
        Dim objSvcPreCusDetail As New AWFMSMain.SvcPreCusDetail
        ' The service object is bound to the page's G_objService before any database call is made
        ' on it.
        objSvcPreCusDetail.SetService(G_objService)
        If objSvcPreCusDetail.LoadFromDB(m_lKeyID) Then
            ShowData(objSvcPreCusDetail)
        Else
            m_strErrorMsg = "Load Data Error!" & objSvcPreCusDetail.ErrorMessage
        End If
    End Sub

    ''' <summary>Saves the form over the stored line (a new line of the bill FatherKey when there is none) and opens it again.</summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim objSvcPreCusDetail As New AWFMSMain.SvcPreCusDetail
        objSvcPreCusDetail.SetService(G_objService)
        ' An existing line is reloaded first, so only the fields SaveData sets are changed. If
        ' that load fails, the method stops without calling SaveToDB.
        If m_lKeyID > 0 Then
            If Not objSvcPreCusDetail.LoadFromDB(m_lKeyID) Then
                m_strErrorMsg = "Save Data But Load Error!" & objSvcPreCusDetail.ErrorMessage
                Exit Sub
            End If
        Else
            ' Only a new line is linked to its parent bill here. An existing line keeps the bill
            ' ID it was loaded with.
            objSvcPreCusDetail.PreCusBillID = m_lFatherID
        End If
        SaveData(objSvcPreCusDetail)
        If objSvcPreCusDetail.SaveToDB() Then
            ' The ID is read after SaveToDB, so the page is reinitialised with the ID of the line
            ' just saved.
            PageAfterSaveInit(objSvcPreCusDetail.PreCusDetailID)
        Else
            m_strErrorMsg = "Save Data Error!" & objSvcPreCusDetail.ErrorMessage
        End If
    End Sub

    Private Sub ShowData(objSvcPreCusDetail As AWFMSMain.SvcPreCusDetail)

        mtMaterialNo.Value = objSvcPreCusDetail.MaterialNo
        txtMaterialCode.Value = objSvcPreCusDetail.MaterialCode
        nmOrderQty.Value = objSvcPreCusDetail.OrderQty
        mtPackageNo.Value = objSvcPreCusDetail.PackageNo
        nmOrderNetWT.Value = objSvcPreCusDetail.OrderNetWT
        nmAmount.Value = objSvcPreCusDetail.Amount
        ctCurrencyType.Value = objSvcPreCusDetail.CurrencyType
        mtCountryOfOrigin.Value = objSvcPreCusDetail.CountryOfOrigin
        ctUnitType.Value = objSvcPreCusDetail.UnitType
        txtInvoiceCode.Value = objSvcPreCusDetail.InvoiceCode
        txtAttDocument.Value = objSvcPreCusDetail.AttDocument
        txtFactoryPickUp.Value = objSvcPreCusDetail.FactoryPickUp
        txtMaterialNameE.Value = objSvcPreCusDetail.MaterialNameE
        txtMaterialNameC.Value = objSvcPreCusDetail.MaterialNameC
        txtNote.Value = objSvcPreCusDetail.Note

    End Sub

    Private Sub SaveData(objSvcPreCusDetail As AWFMSMain.SvcPreCusDetail)

        objSvcPreCusDetail.MaterialNo = mtMaterialNo.Value
        objSvcPreCusDetail.MaterialCode = txtMaterialCode.Value
        ' CDec turns the numeric controls' values into Decimal for OrderQty, OrderNetWT and
        ' Amount. A value it cannot convert raises an exception that is not caught in this method.
        objSvcPreCusDetail.OrderQty = CDec(nmOrderQty.Value)
        objSvcPreCusDetail.PackageNo = mtPackageNo.Value
        objSvcPreCusDetail.OrderNetWT = CDec(nmOrderNetWT.Value)
        objSvcPreCusDetail.Amount = CDec(nmAmount.Value)
        objSvcPreCusDetail.CurrencyType = ctCurrencyType.Value
        objSvcPreCusDetail.CountryOfOrigin = mtCountryOfOrigin.Value
        objSvcPreCusDetail.UnitType = ctUnitType.Value
        objSvcPreCusDetail.InvoiceCode = txtInvoiceCode.Value
        objSvcPreCusDetail.AttDocument = txtAttDocument.Value
        objSvcPreCusDetail.FactoryPickUp = txtFactoryPickUp.Value
        objSvcPreCusDetail.MaterialNameE = txtMaterialNameE.Value
        objSvcPreCusDetail.MaterialNameC = txtMaterialNameC.Value
        objSvcPreCusDetail.Note = txtNote.Value

    End Sub
End Class

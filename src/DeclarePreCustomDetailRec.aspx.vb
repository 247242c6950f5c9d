Imports Newtonsoft.Json
Imports AWFMSMainBase
Partial Public Class DeclarePreCustomDetailRec
    Inherits AWWebSvrCtl.SysPageBase

#Region "Html Control"

#End Region

    ''' <summary>
    ''' Copies one stored product line into the form controls. SaveData reverses it field for field,
    ''' so a field added here needs its matching line there.
    ''' </summary>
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

    ''' <summary>
    ''' Writes the form values back onto the given line object in place. Nothing is persisted by
    ''' this method.
    ''' </summary>
    Private Sub SaveData(objSvcPreCusDetail As AWFMSMain.SvcPreCusDetail)

        objSvcPreCusDetail.MaterialNo = mtMaterialNo.Value
        objSvcPreCusDetail.MaterialCode = txtMaterialCode.Value
        ' CDec throws on a value it cannot convert to Decimal. Fields assigned above are already
        ' changed by then, so the object is left partly updated.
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

// Scripts of the invoice pages (SvcInvoiceinfo and the statement pages SvcInvoiceinfoChkAcc*,
// SvcBreakRateInvChkAcc, SvcMergeInvChkAcc): ctTaxRate's onchange.
// A tax-free rate (1000) goes on an ordinary invoice (invoice type 1).
function onChangeTax() {
    var rate = document.getElementById('ctTaxRate'), type = document.getElementById('ctInvoiceType');
    if (rate && type && rate.value == '1000') type.value = '1';
}

// lOK of the page (1: saved) closes a page opened from a list, and the list shows the change.
function SvcInvoDone(lOK) {
    if (lOK == 1 && window.opener) { window.opener.location.reload(); window.close(); }
}

// Scripts of the freight fee and voucher pages: amounts follow price x quantity, the rate of the base
// currency (0) is 1; the grid versions take the row and the columns of the cells.
function FeeEl(id) { return document.getElementById(id) || document.getElementsByName(id)[0]; }
function FeeNum(id) { var o = FeeEl(id), v = o ? parseFloat(o.value) : NaN; return isNaN(v) ? 0 : v; }
function FeeCell(row, col) { return FeeEl('CtlGridEdit1$' + row + '_' + col); }
function calculate() {
    if (FeeEl('nmFeeTax')) FeeEl('nmUnit').value = FeeNum('nmFeeTax') / 100;
    if (FeeEl('nmUnitPrice') && FeeEl('nmTotalFeeAmount')) FeeEl('nmTotalFeeAmount').value = Math.round(FeeNum('nmUnitPrice') * FeeNum('nmUnit') * 100) / 100;
}
// A typed amount gives the unit price over the quantity (kept where there is no quantity).
function Calculation() {
    if (FeeEl('nmUnitPrice') && FeeNum('nmUnit') != 0) FeeEl('nmUnitPrice').value = Math.round(FeeNum('nmTotalFeeAmount') / FeeNum('nmUnit') * 10000) / 10000;
}
function GetExchRate(row, colCurr, colRate) {
    var curr = arguments.length == 3 ? FeeCell(row, colCurr) : (FeeEl('ctCurrencyType') || FeeEl('ctVInitCurrType'));
    var rate = arguments.length == 3 ? FeeCell(row, colRate) : (FeeEl('nmExchangeRate') || FeeEl('nmUSDExchangRate'));
    if (curr && rate && curr.value == '0') rate.value = 1;
}
function OnGridTotalFee(row, colPrice, colUnit, colAmount) {
    var p = parseFloat(FeeCell(row, colPrice).value), u = parseFloat(FeeCell(row, colUnit).value);
    FeeCell(row, colAmount).value = Math.round((isNaN(p) ? 0 : p) * (isNaN(u) ? 0 : u) * 100) / 100;
}
function G_DialogClose() { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }
function FeeSave() { if (typeof SysChkFormInput != 'function' || SysChkFormInput()) FeeEl('BtnSave').click(); }

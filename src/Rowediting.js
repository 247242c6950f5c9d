// The row-editing voucher grids (RoweditingtestNew, RoweditingtestNew1): one input per column of each line,
// picks offered from the page's lists; saving posts the lines as JSON (entities) with BtnSave.
// A column is [field, caption, list id, column of the list's rows the pick takes]; no caption hides it.
function GridList(id, rows, col) {
    var dl = document.createElement('datalist'); dl.id = id;
    (rows || []).forEach(function (r) { var v = Object.keys(r).map(function (k) { return r[k]; }), o = document.createElement('option'); o.value = v[col || 0]; o.label = v.join(' '); dl.appendChild(o); });
    document.body.appendChild(dl);
}
function GridHead(cols) {
    var tr = document.getElementById('GridHead');
    cols.forEach(function (c) { if (c[1]) { var th = document.createElement('th'); th.textContent = c[1]; tr.appendChild(th); } });
}
function GridAdd(cols, o) {
    var tr = document.createElement('tr'), hid = document.createElement('td');
    cols.forEach(function (c) {
        var i = document.createElement('input'); i.name = 'g_' + c[0]; i.setAttribute('data-f', c[0]);
        var k = Object.keys(o || {}).filter(function (n) { return n.toLowerCase() == c[0].toLowerCase(); })[0];
        i.value = k ? o[k] : '';
        if (c[2]) i.setAttribute('list', c[2]);
        if (c[1]) { var td = document.createElement('td'); td.appendChild(i); tr.appendChild(td); } else { i.type = 'hidden'; hid.appendChild(i); }
    });
    tr.appendChild(hid);
    document.getElementById('GridBody').appendChild(tr);
}
function GridSave() {
    var a = [];
    Array.prototype.forEach.call(document.getElementById('GridBody').rows, function (tr) {
        var o = {};
        Array.prototype.forEach.call(tr.getElementsByTagName('input'), function (i) { o[i.getAttribute('data-f')] = i.value; });
        a.push(o);
    });
    document.getElementById('entities').value = JSON.stringify(a);
}

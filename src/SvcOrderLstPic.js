// The list buttons of the attachment lists (SvcOrderLstPic, MTSubListAttach): the page sets
// SvcPic (its record and kind of link: FromType 0 order bill, 1 house bill, 2..6 OutID1..5,
// 7 master record) before this file is used.
function SvcPicKeys() {
    var p = SvcPic, q = 'FromType=' + p.FromType + '&OBLID=' + p.OBLID + '&HBLID=' + p.HBLID + '&OutID=' + p.OutID;
    return q + '&InnerType=' + p.InnerType + '&DateTypeNo=' + encodeURIComponent(p.ObjNo);
}

// Uploads files for the record through the upload page, with the document type and who may see them.
function UploadGrp() {
    var p = SvcPic, q = 'OrderBillID=' + p.OBLID + '&HBillID=' + p.HBLID + '&InnerType=' + p.InnerType;
    if (p.FromType >= 2 && p.FromType <= 6) q += '&OutID' + (p.FromType - 1) + '=' + p.OutID;
    if (p.FromType == 7) q += '&MTKeyNo=' + encodeURIComponent(p.ObjNo);
    var doc = document.getElementById('mtPicDocumentNo'), from = document.getElementById('ctPicFromType'), show = 0;
    var boxes = document.getElementsByName('chkPicShowType');
    for (var i = 0; i < boxes.length; i++) if (boxes[i].checked) show += Math.pow(2, parseInt(boxes[i].value, 10));
    q += '&PicDocumentNo=' + encodeURIComponent(doc ? doc.value : '') + '&PicShowType=' + show + '&FromType=' + (from ? from.value : p.PicFromType);
    window.open('SysAllUploadCliNew.aspx?' + q, '_blank');
}

// The pictures of the record.
function ShowPic() {
    window.open('TMS/TMSPicOrderShow.aspx?' + SvcPicKeys(), '_blank');
}

// The checked files: 0 the first one, 1 each of them, each through the file page.
function DownPicFile(n) {
    var boxes = document.getElementsByName('Ctllistview1$chk'), ids = [];
    for (var i = 0; i < boxes.length; i++) if (boxes[i].checked) ids.push(boxes[i].value);
    if (ids.length == 0) { alert('请选择文件！'); return; }
    if (n == 0) ids = ids.slice(0, 1);
    for (var j = 0; j < ids.length; j++) window.open('SvcPreShow/SvcShowFile.aspx?PIC=1&MainKey=' + ids[j], '_blank');
}

<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcOrderLstPic" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>附件</title>
    <script type="text/javascript">
        var SvcPic = { FromType: <%= lFromType %>, OBLID: <%= lOBLID %>, HBLID: <%= lHBLID %>, OutID: <%= lOutID %>, InnerType: <%= lInnerType %>,
            ObjNo: '<%= HttpUtility.JavaScriptStringEncode(strObjNo) %>', PicShowType: <%= lPicShowType %>, PicFromType: <%= lPicFromType %> };
    </script>
    <script type="text/javascript" src="SvcOrderLstPic.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>单证类型</label> <cc1:CtlMT ID="mtPicDocumentNo" runat="server" MTType="960" />
            <label>来源</label> <cc1:CtlConst ID="ctPicFromType" runat="server" ConstType="9096011" />
            <label>可见</label> <cc1:CtlCheckList ID="chkPicShowType" runat="server" ConstType="9096012" /></div>
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="96002" IsCheckBox="true" />
    </form>
</body>
</html>

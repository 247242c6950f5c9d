<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TestCtl" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>控件测试</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>CtlQuery1</td><td><cc1:CtlQuery ID="CtlQuery1" runat="server" /></td></tr>
            <tr><td>CtlQuery2</td><td><cc1:CtlQuery ID="CtlQuery2" runat="server" /></td></tr>
            <tr><td>txtOrderBillCode</td><td><cc1:CtlText ID="txtOrderBillCode" runat="server" /></td></tr>
            <tr><td>CtlText2</td><td><cc1:CtlText ID="CtlText2" runat="server" /></td></tr>
            <tr><td>chkObjTypeIdx</td><td><cc1:CtlCheckList ID="chkObjTypeIdx" runat="server" ConstType="49" /></td></tr>
            <tr><td>CtlMT4</td><td><cc1:CtlMT ID="CtlMT4" runat="server" /></td></tr>
            <tr><td>mtCustomerNo</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" /></td></tr>
            <tr><td>ctStkGetType</td><td><cc1:CtlConst ID="ctStkGetType" runat="server" /></td></tr>
            <tr><td>CtlConst2</td><td><cc1:CtlConst ID="CtlConst2" runat="server" /></td></tr>
            <tr><td>mtCarCode</td><td><cc1:CtlMT ID="mtCarCode" runat="server" /></td></tr>
            <tr><td>CtlMT5</td><td><cc1:CtlMT ID="CtlMT5" runat="server" /></td></tr>
            <tr><td>nmTrkQty</td><td><cc1:CtlNumber ID="nmTrkQty" runat="server" /></td></tr>
            <tr><td>CtlNumber2</td><td><cc1:CtlNumber ID="CtlNumber2" runat="server" /></td></tr>
            <tr><td>dtTrkParkDate</td><td><cc1:CtlDate ID="dtTrkParkDate" runat="server" /></td></tr>
            <tr><td>dtTrkRetDate</td><td><cc1:CtlDate ID="dtTrkRetDate" runat="server" /></td></tr>
            <tr><td>CtlText5</td><td><cc1:CtlText ID="CtlText5" runat="server" /></td></tr>
            <tr><td>txtOutSaleNote</td><td><cc1:CtlText ID="txtOutSaleNote" runat="server" /></td></tr>
            <tr><td>CtlMT3</td><td><cc1:CtlMT ID="CtlMT3" runat="server" /></td></tr>
            <tr><td>CtlText3</td><td><cc1:CtlText ID="CtlText3" runat="server" /></td></tr>
            <tr><td>BtnSave1</td><td><cc1:CtlButton ID="BtnSave1" runat="server" /></td></tr>
            <tr><td>CtlButton1</td><td><cc1:CtlButton ID="CtlButton1" runat="server" /></td></tr>
            <tr><td>CtlButton2</td><td><cc1:CtlButton ID="CtlButton2" runat="server" /></td></tr>
            <tr><td>CtlButton3</td><td><cc1:CtlButton ID="CtlButton3" runat="server" /></td></tr>
            <tr><td>CtlButton4</td><td><cc1:CtlButton ID="CtlButton4" runat="server" /></td></tr>
            <tr><td>CtlButton5</td><td><cc1:CtlButton ID="CtlButton5" runat="server" /></td></tr>
            <tr><td>CtlText1</td><td><cc1:CtlText ID="CtlText1" runat="server" /></td></tr>
            <tr><td>CtlConst1</td><td><cc1:CtlConst ID="CtlConst1" runat="server" /></td></tr>
            <tr><td>CtlMT1</td><td><cc1:CtlMT ID="CtlMT1" runat="server" /></td></tr>
            <tr><td>CtlMT2</td><td><cc1:CtlMT ID="CtlMT2" runat="server" /></td></tr>
            <tr><td>CtlNumber1</td><td><cc1:CtlNumber ID="CtlNumber1" runat="server" /></td></tr>
            <tr><td>Ctldate1</td><td><cc1:CtlDate ID="Ctldate1" runat="server" /></td></tr>
            <tr><td>Ctldate2</td><td><cc1:CtlDate ID="Ctldate2" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
            <tr><td>CtlText4</td><td><cc1:CtlText ID="CtlText4" runat="server" /></td></tr>
        </table>
    </form>
</body>
</html>

<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTObjectRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>业务对象</title>
    <script type="text/javascript">
        function ExtMsgAlert(title, text) { alert(title + '\n' + text); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>编号</td><td><cc1:CtlText ID="txtObjectNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>利润中心</td><td><cc1:CtlMT ID="MtProfitCenterNo" runat="server" MTType="402" /></td></tr>
            <tr><td>业务员</td><td><cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>WHType</td><td><cc1:CtlConst ID="ctWHType" runat="server" /></td></tr>
            <tr><td>MonitorType</td><td><cc1:CtlConst ID="ctMonitorType" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtObjectNameC" runat="server" /></td></tr>
            <tr><td>CheckCode</td><td><cc1:CtlText ID="txtCheckCode" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>ObjPort</td><td><cc1:CtlConst ID="ctObjPort" runat="server" /></td></tr>
            <tr><td>ObjTypeIdx</td><td><cc1:CtlCheckList ID="chkObjTypeIdx" runat="server" ConstType="49" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtObjectNameE" runat="server" /></td></tr>
            <tr><td>FinCode</td><td><cc1:CtlText ID="txtFinCode" runat="server" /></td></tr>
            <tr><td>CustomCode</td><td><cc1:CtlText ID="txtCustomCode" runat="server" /></td></tr>
            <tr><td>WebSite</td><td><cc1:CtlText ID="txtWebSite" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>MTAppType</td><td><cc1:CtlCheckList ID="chkMTAppType" runat="server" /></td></tr>
            <tr><td>地址</td><td><cc1:CtlText ID="txtAddress" runat="server" /></td></tr>
            <tr><td>CoutryNo</td><td><cc1:CtlMT ID="mtCoutryNo" runat="server" /></td></tr>
            <tr><td>CityNo</td><td><cc1:CtlMT ID="mtCityNo" runat="server" /></td></tr>
            <tr><td>ObjectNote</td><td><cc1:CtlText ID="txtObjectNote" runat="server" /></td></tr>
            <tr><td>AgentNo</td><td><cc1:CtlMT ID="mtAgentNo" runat="server" MTType="7" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>DefLocationNo</td><td><cc1:CtlMT ID="mtDefLocationNo" runat="server" /></td></tr>
            <tr><td>AffiliatedNo</td><td><cc1:CtlMT ID="mtAffiliatedNo" runat="server" MTType="7" /></td></tr>
            <tr><td>CompanyNote</td><td><cc1:CtlText ID="txtCompanyNote" runat="server" /></td></tr>
            <tr><td>EMail2</td><td><cc1:CtlText ID="txtEMail2" runat="server" /></td></tr>
            <tr><td>CustomsTen</td><td><cc1:CtlText ID="txtCustomsTen" runat="server" /></td></tr>
            <tr><td>QuarantineTen</td><td><cc1:CtlText ID="txtQuarantineTen" runat="server" /></td></tr>
            <tr><td>SocialCredit</td><td><cc1:CtlText ID="txtSocialCredit" runat="server" /></td></tr>
            <tr><td>ManualNo</td><td><cc1:CtlText ID="txtManualNo" runat="server" /></td></tr>
            <tr><td>TradeNations</td><td><cc1:CtlText ID="txtTradeNations" runat="server" /></td></tr>
            <tr><td>AEOCode</td><td><cc1:CtlText ID="txtAEOCode" runat="server" /></td></tr>
            <tr><td>LSCustomerCode</td><td><cc1:CtlText ID="txtLSCustomerCode" runat="server" /></td></tr>
            <tr><td>LSCustomerName</td><td><cc1:CtlText ID="txtLSCustomerName" runat="server" /></td></tr>
            <tr><td>CustomerToken</td><td><cc1:CtlText ID="txtCustomerToken" runat="server" /></td></tr>
            <tr><td>LinkMan3</td><td><cc1:CtlText ID="txtLinkMan3" runat="server" /></td></tr>
            <tr><td>Tel3</td><td><cc1:CtlText ID="txtTel3" runat="server" /></td></tr>
            <tr><td>Fax3</td><td><cc1:CtlText ID="txtFax3" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td>LinkMan1</td><td><cc1:CtlText ID="txtLinkMan1" runat="server" /></td></tr>
            <tr><td>Tel1</td><td><cc1:CtlText ID="txtTel1" runat="server" /></td></tr>
            <tr><td>Fax1</td><td><cc1:CtlText ID="txtFax1" runat="server" /></td></tr>
            <tr><td>EMail1</td><td><cc1:CtlText ID="txtEMail1" runat="server" /></td></tr>
            <tr><td>LinkMan2</td><td><cc1:CtlText ID="txtLinkMan2" runat="server" /></td></tr>
            <tr><td>Tel2</td><td><cc1:CtlText ID="txtTel2" runat="server" /></td></tr>
            <tr><td>Fax2</td><td><cc1:CtlText ID="txtFax2" runat="server" /></td></tr>
            <tr><td>BLIssueType</td><td><cc1:CtlConst ID="ctBLIssueType" runat="server" /></td></tr>
            <tr><td>BLOriCount</td><td><cc1:CtlNumber ID="nmBLOriCount" runat="server" /></td></tr>
            <tr><td>BLCopyCount</td><td><cc1:CtlNumber ID="nmBLCopyCount" runat="server" /></td></tr>
            <tr><td>FreeStockDays</td><td><cc1:CtlNumber ID="nmFreeStockDays" runat="server" /></td></tr>
            <tr><td>ContractCode</td><td><cc1:CtlText ID="txtContractCode" runat="server" /></td></tr>
            <tr><td>ContractBeginDate</td><td><cc1:CtlDate ID="dtContractBeginDate" runat="server" /></td></tr>
            <tr><td>ContractDate</td><td><cc1:CtlDate ID="dtContractDate" runat="server" /></td></tr>
            <tr><td>ZipCode</td><td><cc1:CtlText ID="txtZipCode" runat="server" /></td></tr>
            <tr><td>GiftType</td><td><cc1:CtlConst ID="ctGiftType" runat="server" /></td></tr>
            <tr><td>SubtractName</td><td><cc1:CtlText ID="txtSubtractName" runat="server" /></td></tr>
            <tr><td>VatNote</td><td><cc1:CtlCheckList ID="chkVatNote" runat="server" /></td></tr>
            <tr><td>OrgCode</td><td><cc1:CtlText ID="txtOrgCode" runat="server" /></td></tr>
            <tr><td>MTMKPersonNo</td><td><cc1:CtlMT ID="mtMTMKPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MTMKDate</td><td><cc1:CtlDate ID="dtMTMKDate" runat="server" /></td></tr>
            <tr><td>LicenseCode</td><td><cc1:CtlText ID="txtLicenseCode" runat="server" /></td></tr>
            <tr><td>MTLastPersonNo</td><td><cc1:CtlMT ID="mtMTLastPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MTLastDate</td><td><cc1:CtlDate ID="dtMTLastDate" runat="server" /></td></tr>
            <tr><td>FeeSeperate</td><td><cc1:CtlText ID="txtFeeSeperate" runat="server" /></td></tr>
            <tr><td>ClassType</td><td><cc1:CtlConst ID="ctClassType" runat="server" /></td></tr>
            <tr><td>DebitCount</td><td><cc1:CtlNumber ID="nmDebitCount" runat="server" /></td></tr>
            <tr><td>AccPayDay</td><td><cc1:CtlNumber ID="nmAccPayDay" runat="server" /></td></tr>
            <tr><td>AccPayType</td><td><cc1:CtlConst ID="ctAccPayType" runat="server" /></td></tr>
            <tr><td>AccPayMonType</td><td><cc1:CtlConst ID="ctAccPayMonType" runat="server" /></td></tr>
            <tr><td>AccCutDay</td><td><cc1:CtlNumber ID="nmAccCutDay" runat="server" /></td></tr>
            <tr><td>SalesRate</td><td><cc1:CtlNumber ID="nmSalesRate" runat="server" /></td></tr>
            <tr><td>Sales1Rate</td><td><cc1:CtlNumber ID="nmSales1Rate" runat="server" /></td></tr>
            <tr><td>PayObjType</td><td><cc1:CtlConst ID="ctPayObjType" runat="server" /></td></tr>
            <tr><td>OutPutType</td><td><cc1:CtlConst ID="ctOutPutType" runat="server" /></td></tr>
            <tr><td>TaxCode</td><td><cc1:CtlText ID="txtTaxCode" runat="server" /></td></tr>
            <tr><td>EMail3</td><td><cc1:CtlText ID="txtEMail3" runat="server" /></td></tr>
            <tr><td>USDBankCode</td><td><cc1:CtlText ID="txtUSDBankCode" runat="server" /></td></tr>
            <tr><td>USDBankName</td><td><cc1:CtlText ID="txtUSDBankName" runat="server" /></td></tr>
            <tr><td>RMBBankCode</td><td><cc1:CtlText ID="txtRMBBankCode" runat="server" /></td></tr>
            <tr><td>RMBBankName</td><td><cc1:CtlText ID="txtRMBBankName" runat="server" /></td></tr>
            <tr><td>DistributeNo</td><td><cc1:CtlMT ID="mtDistributeNo" runat="server" MTType="7" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="nmFatherNo" runat="server" MTType="7" /></td></tr>
            <tr><td>ClassNo</td><td><cc1:CtlConst ID="mtClassNo" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSel" runat="server" value="选择" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>

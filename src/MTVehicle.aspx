<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTVehicle" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>车辆信息</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>车辆编号</td><td><cc1:CtlText ID="txtVehicleNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>车辆类型</td><td><cc1:CtlConst ID="ctVehicleType" runat="server" ConstType="9000502" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>车牌号</td><td><cc1:CtlText ID="txtLicenseCode" runat="server" /></td></tr>
            <tr><td>车辆子类型</td><td><cc1:CtlConst ID="ctVehicleSubType" runat="server" ConstType="9000503" /></td></tr>
            <tr><td>品牌</td><td><cc1:CtlText ID="txtVehicleBrand" runat="server" /></td></tr>
            <tr><td>型号</td><td><cc1:CtlText ID="txtModelName" runat="server" /></td></tr>
            <tr><td>颜色</td><td><cc1:CtlConst ID="ctColorType" runat="server" ConstType="9000504" /></td></tr>
            <tr><td>车辆代码</td><td><cc1:CtlText ID="txtVehicleCode" runat="server" /></td></tr>
            <tr><td>发动机号</td><td><cc1:CtlText ID="txtEngineCode" runat="server" /></td></tr>
            <tr><td>发动机型号</td><td><cc1:CtlText ID="txtEngineType" runat="server" /></td></tr>
            <tr><td>燃料类型</td><td><cc1:CtlConst ID="ctFuelType" runat="server" ConstType="9000505" /></td></tr>
            <tr><td>发动机功率</td><td><cc1:CtlNumber ID="nmEnginerPower" runat="server" /></td></tr>
            <tr><td>生产厂家</td><td><cc1:CtlText ID="txtMakeCompany" runat="server" /></td></tr>
            <tr><td>内部类型</td><td><cc1:CtlConst ID="ctInnerType" runat="server" /></td></tr>
            <tr><td>转向方式</td><td><cc1:CtlConst ID="ctRedirectorType" runat="server" ConstType="9000506" /></td></tr>
            <tr><td>最大载重</td><td><cc1:CtlNumber ID="nmMaxLoadWt" runat="server" /></td></tr>
            <tr><td>空车重量</td><td><cc1:CtlNumber ID="nmEmptyWt" runat="server" /></td></tr>
            <tr><td>牵引重量</td><td><cc1:CtlNumber ID="nmTractionWt" runat="server" /></td></tr>
            <tr><td>资质</td><td><cc1:CtlText ID="txtQualification" runat="server" /></td></tr>
            <tr><td>轴距</td><td><cc1:CtlNumber ID="nmWheelBase" runat="server" /></td></tr>
            <tr><td>轴数</td><td><cc1:CtlNumber ID="nmAxlesCount" runat="server" /></td></tr>
            <tr><td>转弯半径</td><td><cc1:CtlNumber ID="nmTurnRdius" runat="server" /></td></tr>
            <tr><td>前轮距</td><td><cc1:CtlNumber ID="nmFrontGauge" runat="server" /></td></tr>
            <tr><td>前轮数</td><td><cc1:CtlNumber ID="nmFrontTyreCount" runat="server" /></td></tr>
            <tr><td>前轮规格</td><td><cc1:CtlText ID="txtFrontTyreSpec" runat="server" /></td></tr>
            <tr><td>举升高度</td><td><cc1:CtlNumber ID="nmLiftHeight" runat="server" /></td></tr>
            <tr><td>后轮距</td><td><cc1:CtlNumber ID="nmRearTrck" runat="server" /></td></tr>
            <tr><td>后轮数</td><td><cc1:CtlNumber ID="nmBackTyreCount" runat="server" /></td></tr>
            <tr><td>中轮数</td><td><cc1:CtlNumber ID="nmMiddleTyreCount" runat="server" /></td></tr>
            <tr><td>举升重量</td><td><cc1:CtlNumber ID="nmLiftWeight" runat="server" /></td></tr>
            <tr><td>车长</td><td><cc1:CtlNumber ID="nmVehiLength" runat="server" /></td></tr>
            <tr><td>车宽</td><td><cc1:CtlNumber ID="nmVehiWidth" runat="server" /></td></tr>
            <tr><td>车高</td><td><cc1:CtlNumber ID="nmVehiHeight" runat="server" /></td></tr>
            <tr><td>使用小组</td><td><cc1:CtlMT ID="mtUseSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>出厂日期</td><td><cc1:CtlDate ID="dtProductDate" runat="server" /></td></tr>
            <tr><td>发证日期</td><td><cc1:CtlDate ID="dtIssueDate" runat="server" /></td></tr>
            <tr><td>年检日期</td><td><cc1:CtlDate ID="dtExaminedDate" runat="server" /></td></tr>
            <tr><td>下次年检</td><td><cc1:CtlDate ID="dtExaminedNextDate" runat="server" /></td></tr>
            <tr><td>二级维护日期</td><td><cc1:CtlDate ID="dtSecMTDate" runat="server" /></td></tr>
            <tr><td>二级维护到期</td><td><cc1:CtlDate ID="dtSecMTOverDate" runat="server" /></td></tr>
            <tr><td>购买日期</td><td><cc1:CtlDate ID="dtBuyDate" runat="server" /></td></tr>
            <tr><td>购置价</td><td><cc1:CtlNumber ID="nmTotalPrice" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtVehicleNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtVehicleNameE" runat="server" /></td></tr>
            <tr><td>车辆条码</td><td><cc1:CtlText ID="txtVehicleBarCode" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDeptartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>载重</td><td><cc1:CtlNumber ID="nmLoadWt" runat="server" /></td></tr>
            <tr><td>百公里油耗</td><td><cc1:CtlNumber ID="nmOilPerKM" runat="server" /></td></tr>
            <tr><td>总质量</td><td><cc1:CtlNumber ID="nmTotalKgs" runat="server" /></td></tr>
            <tr><td>车辆状态</td><td><cc1:CtlConst ID="ctStatusVehicle" runat="server" ConstType="9000507" /></td></tr>
            <tr><td>方向盘位置</td><td><cc1:CtlText ID="txtRedirectorPos" runat="server" /></td></tr>
            <tr><td>底盘号</td><td><cc1:CtlText ID="txtUnderCode" runat="server" /></td></tr>
            <tr><td>驾驶员</td><td><cc1:CtlText ID="txtDriveName" runat="server" /></td></tr>
            <tr><td>保险类型</td><td><cc1:CtlConst ID="ctInSureCode" runat="server" ConstType="9000508" /></td></tr>
            <tr><td>中轮规格</td><td><cc1:CtlText ID="txtMiddleTyreSpec" runat="server" /></td></tr>
            <tr><td>后轮规格</td><td><cc1:CtlText ID="txtBackTyreSpec" runat="server" /></td></tr>
            <tr><td>保险公司</td><td><cc1:CtlText ID="txtInSureCorpNo" runat="server" /></td></tr>
            <tr><td>保险到期</td><td><cc1:CtlDate ID="dtInSureDate" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>删除标识</td><td><cc1:CtlConst ID="ctDeleteFlag" runat="server" ConstType="9000501" /></td></tr>
            <tr><td>层级</td><td><cc1:CtlNumber ID="nmSubLevel" runat="server" /></td></tr>
            <tr><td>上级编号</td><td><cc1:CtlText ID="txtFatherNo" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandardCode" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="Button1" runat="server" value="返回" onclick="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>

<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTVehicleNew" %>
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
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtVehicleNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtVehicleNameE" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" /></td></tr>
            <tr><td>删除标识</td><td><cc1:CtlConst ID="ctDeleteFlag" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>层级</td><td><cc1:CtlNumber ID="nmSubLevel" runat="server" /></td></tr>
            <tr><td>上级编号</td><td><cc1:CtlText ID="txtFatherNo" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" /></td></tr>
            <tr><td>车牌号</td><td><cc1:CtlText ID="txtLicenseCode" runat="server" /></td></tr>
            <tr><td>购买日期</td><td><cc1:CtlDate ID="dtBuyDate" runat="server" /></td></tr>
            <tr><td>车辆状态</td><td><cc1:CtlConst ID="ctStatusVehicle" runat="server" /></td></tr>
            <tr><td>生产厂家</td><td><cc1:CtlText ID="txtMakeCompany" runat="server" /></td></tr>
            <tr><td>型号</td><td><cc1:CtlText ID="txtModelName" runat="server" /></td></tr>
            <tr><td>车辆类型</td><td><cc1:CtlConst ID="ctVehicleType" runat="server" /></td></tr>
            <tr><td>底盘号</td><td><cc1:CtlText ID="txtUnderCode" runat="server" /></td></tr>
            <tr><td>发动机号</td><td><cc1:CtlText ID="txtEngineCode" runat="server" /></td></tr>
            <tr><td>驾驶员</td><td><cc1:CtlText ID="txtDriveName" runat="server" /></td></tr>
            <tr><td>燃料类型</td><td><cc1:CtlConst ID="ctFuelType" runat="server" /></td></tr>
            <tr><td>方向盘位置</td><td><cc1:CtlText ID="txtRedirectorPos" runat="server" /></td></tr>
            <tr><td>购置价</td><td><cc1:CtlNumber ID="nmTotalPrice" runat="server" /></td></tr>
            <tr><td>颜色</td><td><cc1:CtlConst ID="ctColorType" runat="server" /></td></tr>
            <tr><td>总质量</td><td><cc1:CtlNumber ID="nmTotalKgs" runat="server" /></td></tr>
            <tr><td>最大载重</td><td><cc1:CtlNumber ID="nmMaxLoadWt" runat="server" /></td></tr>
            <tr><td>空车重量</td><td><cc1:CtlNumber ID="nmEmptyWt" runat="server" /></td></tr>
            <tr><td>车长</td><td><cc1:CtlNumber ID="nmVehiLength" runat="server" /></td></tr>
            <tr><td>车宽</td><td><cc1:CtlNumber ID="nmVehiWidth" runat="server" /></td></tr>
            <tr><td>车高</td><td><cc1:CtlNumber ID="nmVehiHeight" runat="server" /></td></tr>
            <tr><td>前轮数</td><td><cc1:CtlNumber ID="nmFrontTyreCount" runat="server" /></td></tr>
            <tr><td>前轮规格</td><td><cc1:CtlText ID="txtFrontTyreSpec" runat="server" /></td></tr>
            <tr><td>中轮数</td><td><cc1:CtlNumber ID="nmMiddleTyreCount" runat="server" /></td></tr>
            <tr><td>中轮规格</td><td><cc1:CtlText ID="txtMiddleTyreSpec" runat="server" /></td></tr>
            <tr><td>后轮数</td><td><cc1:CtlNumber ID="nmBackTyreCount" runat="server" /></td></tr>
            <tr><td>后轮规格</td><td><cc1:CtlText ID="txtBackTyreSpec" runat="server" /></td></tr>
            <tr><td>百公里油耗</td><td><cc1:CtlNumber ID="nmOilPerKM" runat="server" /></td></tr>
            <tr><td>二级维护日期</td><td><cc1:CtlDate ID="dtSecMTDate" runat="server" /></td></tr>
            <tr><td>Ctldate1</td><td><cc1:CtlDate ID="Ctldate1" runat="server" /></td></tr>
            <tr><td>CtlText1</td><td><cc1:CtlText ID="CtlText1" runat="server" /></td></tr>
            <tr><td>CtlNumber1</td><td><cc1:CtlNumber ID="CtlNumber1" runat="server" /></td></tr>
            <tr><td>Ctldate2</td><td><cc1:CtlDate ID="Ctldate2" runat="server" /></td></tr>
            <tr><td>CtlText2</td><td><cc1:CtlText ID="CtlText2" runat="server" /></td></tr>
            <tr><td>Ctlconst1</td><td><cc1:CtlConst ID="Ctlconst1" runat="server" /></td></tr>
            <tr><td>CtlText3</td><td><cc1:CtlText ID="CtlText3" runat="server" /></td></tr>
            <tr><td>CtlText4</td><td><cc1:CtlText ID="CtlText4" runat="server" /></td></tr>
            <tr><td>CtlText5</td><td><cc1:CtlText ID="CtlText5" runat="server" /></td></tr>
            <tr><td>CtlNumber2</td><td><cc1:CtlNumber ID="CtlNumber2" runat="server" /></td></tr>
            <tr><td>CtlNumber3</td><td><cc1:CtlNumber ID="CtlNumber3" runat="server" /></td></tr>
            <tr><td>Ctlconst2</td><td><cc1:CtlConst ID="Ctlconst2" runat="server" /></td></tr>
            <tr><td>CtlText6</td><td><cc1:CtlText ID="CtlText6" runat="server" /></td></tr>
            <tr><td>CtlNumber4</td><td><cc1:CtlNumber ID="CtlNumber4" runat="server" /></td></tr>
            <tr><td>CtlNumber5</td><td><cc1:CtlNumber ID="CtlNumber5" runat="server" /></td></tr>
            <tr><td>CtlNumber6</td><td><cc1:CtlNumber ID="CtlNumber6" runat="server" /></td></tr>
            <tr><td>CtlNumber7</td><td><cc1:CtlNumber ID="CtlNumber7" runat="server" /></td></tr>
            <tr><td>CtlNumber8</td><td><cc1:CtlNumber ID="CtlNumber8" runat="server" /></td></tr>
            <tr><td>CtlNumber9</td><td><cc1:CtlNumber ID="CtlNumber9" runat="server" /></td></tr>
            <tr><td>CtlNumber10</td><td><cc1:CtlNumber ID="CtlNumber10" runat="server" /></td></tr>
            <tr><td>Ctldate3</td><td><cc1:CtlDate ID="Ctldate3" runat="server" /></td></tr>
            <tr><td>Ctldate4</td><td><cc1:CtlDate ID="Ctldate4" runat="server" /></td></tr>
            <tr><td>CtlMT1</td><td><cc1:CtlMT ID="CtlMT1" runat="server" /></td></tr>
            <tr><td>Ctldate5</td><td><cc1:CtlDate ID="Ctldate5" runat="server" /></td></tr>
            <tr><td>Ctldate6</td><td><cc1:CtlDate ID="Ctldate6" runat="server" /></td></tr>
            <tr><td>车型</td><td><cc1:CtlMT ID="mtVehicleCarTypeNo" runat="server" /></td></tr>
            <tr><td>班组</td><td><cc1:CtlText ID="txtClassNo" runat="server" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlText ID="txtSectionNo" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>归属类型</td><td><cc1:CtlConst ID="ctOwnerType" runat="server" /></td></tr>
            <tr><td>司机</td><td><cc1:CtlMT ID="mtDriverNo" runat="server" /></td></tr>
            <tr><td>GPS经度</td><td><cc1:CtlNumber ID="nmGPSLongitude" runat="server" /></td></tr>
            <tr><td>GPS纬度</td><td><cc1:CtlNumber ID="nmGPSLatitude" runat="server" /></td></tr>
            <tr><td>GPS时间</td><td><cc1:CtlDate ID="dtGPSTime" runat="server" ShowTime="true" /></td></tr>
            <tr><td>GPS位置</td><td><cc1:CtlText ID="txtGPSLocation" runat="server" /></td></tr>
            <tr><td>GPS状态</td><td><cc1:CtlConst ID="ctGPSStatus" runat="server" /></td></tr>
            <tr><td>GPS车辆编码</td><td><cc1:CtlText ID="txtGPSCarCode" runat="server" /></td></tr>
            <tr><td>GPS交换时间</td><td><cc1:CtlText ID="txtGPSExchTime" runat="server" /></td></tr>
            <tr><td>最大体积</td><td><cc1:CtlNumber ID="nmMaxVolCount" runat="server" /></td></tr>
            <tr><td>用途</td><td><cc1:CtlConst ID="ctUseType" runat="server" /></td></tr>
            <tr><td>副司机</td><td><cc1:CtlMT ID="mtSubDriverNo" runat="server" /></td></tr>
            <tr><td>押运员</td><td><cc1:CtlMT ID="mtChkDriverNo" runat="server" /></td></tr>
            <tr><td>运输方式</td><td><cc1:CtlConst ID="ctTransportType" runat="server" /></td></tr>
            <tr><td>车主</td><td><cc1:CtlMT ID="mtOwnerNo" runat="server" /></td></tr>
            <tr><td>航线</td><td><cc1:CtlMT ID="mtLinerNo" runat="server" /></td></tr>
            <tr><td>状态</td><td><cc1:CtlConst ID="ctStatusType" runat="server" /></td></tr>
            <tr><td>GPS速度</td><td><cc1:CtlDate ID="dtGPSSpeed" runat="server" /></td></tr>
            <tr><td>GPS类型</td><td><cc1:CtlConst ID="ctGPSType" runat="server" /></td></tr>
            <tr><td>挂车牌号</td><td><cc1:CtlText ID="txtPlateCode" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>

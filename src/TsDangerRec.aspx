<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsDangerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>危险品规则(IMDG)</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>索引号</td><td><cc1:CtlText ID="txtUnIndex" runat="server" /></td></tr>
            <tr><td>UN编号</td><td><cc1:CtlText ID="txtUnNo" runat="server" /></td></tr>
            <tr><td>正确运输名称</td><td><cc1:CtlText ID="txtProperShpName" runat="server" /></td></tr>
            <tr><td>包装类</td><td><cc1:CtlText ID="txtPackingGrp" runat="server" /></td></tr>
            <tr><td>类别</td><td><cc1:CtlText ID="txtclassOrDiv" runat="server" /></td></tr>
            <tr><td>次要危险</td><td><cc1:CtlText ID="txtSubsidiaryRisk" runat="server" /></td></tr>
            <tr><td>清关</td><td><cc1:CtlConst ID="ctClearLvQrt" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>SourcesOfHeat</td><td><cc1:CtlText ID="txtSourcesOfHeat" runat="server" /></td></tr>
            <tr><td>FoodStuffs</td><td><cc1:CtlText ID="txtFoodStuffs" runat="server" /></td></tr>
            <tr><td>ExtendStowage</td><td><cc1:CtlText ID="txtExtendStowage" runat="server" /></td></tr>
            <tr><td>ExtendClsOrDiv</td><td><cc1:CtlText ID="txtExtendClsOrDiv" runat="server" /></td></tr>
            <tr><td>ExtendSegregate</td><td><cc1:CtlText ID="txtExtendSegregate" runat="server" /></td></tr>
            <tr><td>闪点</td><td><cc1:CtlText ID="txtFlashPoint" runat="server" /></td></tr>
            <tr><td>MarinePollute</td><td><cc1:CtlText ID="txtMarinePollute" runat="server" /></td></tr>
            <tr><td>SpecialProvate</td><td><cc1:CtlText ID="txtSpecialProvate" runat="server" /></td></tr>
            <tr><td>LimitedQuantity</td><td><cc1:CtlText ID="txtLimitedQuantity" runat="server" /></td></tr>
            <tr><td>PackingInstruct</td><td><cc1:CtlText ID="txtPackingInstruct" runat="server" /></td></tr>
            <tr><td>PackingProvide</td><td><cc1:CtlText ID="txtPackingProvide" runat="server" /></td></tr>
            <tr><td>IbcInstruct</td><td><cc1:CtlText ID="txtIbcInstruct" runat="server" /></td></tr>
            <tr><td>Ibc_Provide</td><td><cc1:CtlText ID="txtIbc_Provide" runat="server" /></td></tr>
            <tr><td>TankInstructImo</td><td><cc1:CtlText ID="txtTankInstructImo" runat="server" /></td></tr>
            <tr><td>TankInstructUn</td><td><cc1:CtlText ID="txtTankInstructUn" runat="server" /></td></tr>
            <tr><td>TankInstructProvate</td><td><cc1:CtlText ID="txtTankInstructProvate" runat="server" /></td></tr>
            <tr><td>EMS</td><td><cc1:CtlText ID="txtEMS" runat="server" /></td></tr>
            <tr><td>MFAG</td><td><cc1:CtlText ID="txtMFAG" runat="server" /></td></tr>
            <tr><td>StowageAndSegregate</td><td><cc1:CtlText ID="txtStowageAndSegregate" runat="server" /></td></tr>
            <tr><td>StowageAndObservate</td><td><cc1:CtlText ID="txtStowageAndObservate" runat="server" /></td></tr>
            <tr><td>RestrictionPport</td><td><cc1:CtlText ID="txtRestrictionPport" runat="server" /></td></tr>
            <tr><td>RestrictionOperator</td><td><cc1:CtlText ID="txtRestrictionOperator" runat="server" /></td></tr>
            <tr><td>RestrictionVessel</td><td><cc1:CtlText ID="txtRestrictionVessel" runat="server" /></td></tr>
            <tr><td>OtherrulePsa</td><td><cc1:CtlText ID="txtOtherrulePsa" runat="server" /></td></tr>
            <tr><td>OtherruleLpk</td><td><cc1:CtlText ID="txtOtherruleLpk" runat="server" /></td></tr>
            <tr><td>OtherruleCfr49</td><td><cc1:CtlText ID="txtOtherruleCfr49" runat="server" /></td></tr>
            <tr><td>OtherruleSrilanka</td><td><cc1:CtlText ID="txtOtherruleSrilanka" runat="server" /></td></tr>
            <tr><td>OtherruleRemark</td><td><cc1:CtlText ID="txtOtherruleRemark" runat="server" Rows="3" /></td></tr>
            <tr><td>IMDG代码</td><td><cc1:CtlText ID="txtIMDGCode" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /> <input type="button" id="BtnNew" runat="server" value="新增" /></td></tr>
        </table>
        <cc1:CtlQuery ID="CtlQuery1" runat="server" />
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="9600" />
    </form>
</body>
</html>

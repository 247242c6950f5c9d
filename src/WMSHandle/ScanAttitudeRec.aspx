<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanAttitudeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>服务评价</title>
</head>
<body>
    <form id="Form1" runat="server">
        服务态度<asp:RadioButtonList ID="RdbSvcAttitudeFlag" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="1">满意</asp:ListItem><asp:ListItem Value="2">一般</asp:ListItem><asp:ListItem Value="3">不满意</asp:ListItem>
        </asp:RadioButtonList>
        服务质量<asp:RadioButtonList ID="RdbSvcQualityFlag" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="1">满意</asp:ListItem><asp:ListItem Value="2">一般</asp:ListItem><asp:ListItem Value="3">不满意</asp:ListItem>
        </asp:RadioButtonList>
        综合评分<asp:RadioButtonList ID="RdbSvcScoreFlag" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem Value="5">5</asp:ListItem><asp:ListItem Value="4">4</asp:ListItem><asp:ListItem Value="3">3</asp:ListItem><asp:ListItem Value="2">2</asp:ListItem><asp:ListItem Value="1">1</asp:ListItem>
        </asp:RadioButtonList>
        备注<cc1:CtlText ID="txtPrcNote" runat="server" />
        <asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="../SysBase/Images/WareHouse/InsertBarCode.png" AlternateText="提交" />
        <% if (bSaveOK) { %><div id="SaveOK">保存成功</div><% } %>
    </form>
</body>
</html>

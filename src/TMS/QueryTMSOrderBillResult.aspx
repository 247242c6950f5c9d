<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.QueryTMSOrderBillResult" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>运单查询结果</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>共 <asp:Label ID="labRecordCount" runat="server" /> 单</div>
        <table>
            <tr><th>单号</th><th>客户</th><th>日期</th><th>件数</th><th>重量</th><th>体积</th><th>到达</th><th>完成</th><th>承运商</th><th>起运地</th><th>目的地</th><th>客户单号</th></tr>
            <asp:Repeater ID="rDataList" runat="server">
                <ItemTemplate>
                    <tr><td><%# Eval("ID") %></td><td><%# Eval("CustomerNo") %></td><td><%# Eval("MakingDate") %></td><td><%# Eval("QuantityCount") %></td><td><%# Eval("WeightCount") %></td><td><%# Eval("VolumnCount") %></td><td><%# Eval("ArriveDate") %></td><td><%# Eval("OverDate") %></td><td><%# Eval("LinerNo") %></td><td><%# Eval("LoadAreaNo") %></td><td><%# Eval("DestAreaNo") %></td><td><%# Eval("CustomerCode") %></td></tr>
                </ItemTemplate>
            </asp:Repeater>
        </table>
    </form>
</body>
</html>

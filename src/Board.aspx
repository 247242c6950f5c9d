<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.Board" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>看板</title>
</head>
<body>
    <form id="Form1" runat="server">
        <h3>工作量</h3>
        <table border="1">
            <tr><th>货物重量</th><th>总重量</th><th>运输重量</th></tr>
            <tr><td id="CargoItemWT"><%= lCargoItemWT %></td><td id="TotalWt"><%= lTotalWt %></td><td id="TransItemWT"><%= lTransItemWT %></td></tr>
        </table>
        <h3>分口</h3>
        <table border="1">
            <tr><th>015</th><th>016</th></tr>
            <tr><td id="CargoItemWT1"><%= lCargoItemWT1 %></td><td id="CargoItemWT2"><%= lCargoItemWT2 %></td></tr>
        </table>
        <h3>实际发车</h3>
        <table border="1">
            <tr><th>自营</th><th>外协</th></tr>
            <tr><td id="CarTotalWT1"><%= lCarTotalWT1 %></td><td id="CarTotalWT2"><%= lCarTotalWT2 %></td></tr>
        </table>
        <h3>实际派工(月)</h3>
        <table border="1">
            <tr><th></th><th>自营</th><th>外协</th></tr>
            <tr><td>-6月</td><td id="SelfEmployed1"><%= lSelfEmployed1 %></td><td id="Outsourcing1"><%= lOutsourcing1 %></td></tr>
            <tr><td>-5月</td><td id="SelfEmployed2"><%= lSelfEmployed2 %></td><td id="Outsourcing2"><%= lOutsourcing2 %></td></tr>
            <tr><td>-4月</td><td id="SelfEmployed3"><%= lSelfEmployed3 %></td><td id="Outsourcing3"><%= lOutsourcing3 %></td></tr>
            <tr><td>-3月</td><td id="SelfEmployed4"><%= lSelfEmployed4 %></td><td id="Outsourcing4"><%= lOutsourcing4 %></td></tr>
            <tr><td>-2月</td><td id="SelfEmployed5"><%= lSelfEmployed5 %></td><td id="Outsourcing5"><%= lOutsourcing5 %></td></tr>
            <tr><td>-1月</td><td id="SelfEmployed6"><%= lSelfEmployed6 %></td><td id="Outsourcing6"><%= lOutsourcing6 %></td></tr>
        </table>
        <h3>实际派工(日)</h3>
        <table border="1">
            <tr><th></th><th>自营</th><th>外协</th></tr>
            <tr><td><%= strDay7 %></td><td id="dSelfEmployed1"><%= ldSelfEmployed1 %></td><td id="dOutsourcing1"><%= ldOutsourcing1 %></td></tr>
            <tr><td><%= strDay6 %></td><td id="dSelfEmployed2"><%= ldSelfEmployed2 %></td><td id="dOutsourcing2"><%= ldOutsourcing2 %></td></tr>
            <tr><td><%= strDay5 %></td><td id="dSelfEmployed3"><%= ldSelfEmployed3 %></td><td id="dOutsourcing3"><%= ldOutsourcing3 %></td></tr>
            <tr><td><%= strDay4 %></td><td id="dSelfEmployed4"><%= ldSelfEmployed4 %></td><td id="dOutsourcing4"><%= ldOutsourcing4 %></td></tr>
            <tr><td><%= strDay3 %></td><td id="dSelfEmployed5"><%= ldSelfEmployed5 %></td><td id="dOutsourcing5"><%= ldOutsourcing5 %></td></tr>
            <tr><td><%= strDay2 %></td><td id="dSelfEmployed6"><%= ldSelfEmployed6 %></td><td id="dOutsourcing6"><%= ldOutsourcing6 %></td></tr>
            <tr><td><%= strDay1 %></td><td id="dSelfEmployed7"><%= ldSelfEmployed7 %></td><td id="dOutsourcing7"><%= ldOutsourcing7 %></td></tr>
        </table>
    </form>
</body>
</html>

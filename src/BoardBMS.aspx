<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BoardBMS" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>财务看板</title>
</head>
<body>
    <form id="Form1" runat="server">
        <h3>应收账龄</h3>
        <table border="1">
            <tr><th>0-30</th><th>30-60</th><th>60-90</th><th>90-120</th><th>120+</th></tr>
            <tr><td id="ARAging0"><%= lARAging0 %></td><td id="ARAging30"><%= lARAging30 %></td><td id="ARAging60"><%= lARAging60 %></td><td id="ARAging90"><%= lARAging90 %></td><td id="ARAging120"><%= lARAging120 %></td></tr>
        </table>
        <h3>账龄</h3>
        <table border="1">
            <tr><th>0-30</th><th>30-60</th><th>60-90</th><th>90-120</th><th>120+</th></tr>
            <tr><td id="Aging0"><%= lAging0 %></td><td id="Aging30"><%= lAging30 %></td><td id="Aging60"><%= lAging60 %></td><td id="Aging90"><%= lAging90 %></td><td id="Aging120"><%= lAging120 %></td></tr>
        </table>
        <h3>应付账龄</h3>
        <table border="1">
            <tr><th>0-30</th><th>30-60</th><th>60-90</th><th>90-120</th><th>120+</th></tr>
            <tr><td id="APAging0"><%= lAPAging0 %></td><td id="APAging30"><%= lAPAging30 %></td><td id="APAging60"><%= lAPAging60 %></td><td id="APAging90"><%= lAPAging90 %></td><td id="APAging120"><%= lAPAging120 %></td></tr>
        </table>
        <h3>月度(前6个月)</h3>
        <table border="1">
            <tr><th></th><th>应收</th><th>应付</th><th>毛利</th></tr>
            <tr><td>-6月</td><td id="ARmoney1"><%= lARmoney1 %></td><td id="APmoney1"><%= lAPmoney1 %></td><td id="GrossMargin1"><%= lGrossMargin1 %></td></tr>
            <tr><td>-5月</td><td id="ARmoney2"><%= lARmoney2 %></td><td id="APmoney2"><%= lAPmoney2 %></td><td id="GrossMargin2"><%= lGrossMargin2 %></td></tr>
            <tr><td>-4月</td><td id="ARmoney3"><%= lARmoney3 %></td><td id="APmoney3"><%= lAPmoney3 %></td><td id="GrossMargin3"><%= lGrossMargin3 %></td></tr>
            <tr><td>-3月</td><td id="ARmoney4"><%= lARmoney4 %></td><td id="APmoney4"><%= lAPmoney4 %></td><td id="GrossMargin4"><%= lGrossMargin4 %></td></tr>
            <tr><td>-2月</td><td id="ARmoney5"><%= lARmoney5 %></td><td id="APmoney5"><%= lAPmoney5 %></td><td id="GrossMargin5"><%= lGrossMargin5 %></td></tr>
            <tr><td>-1月</td><td id="ARmoney6"><%= lARmoney6 %></td><td id="APmoney6"><%= lAPmoney6 %></td><td id="GrossMargin6"><%= lGrossMargin6 %></td></tr>
        </table>
        <h3>每日(前7天)</h3>
        <table border="1">
            <tr><th></th><th>应收</th><th>应付</th><th>毛利</th></tr>
            <tr><td><%= strDay7 %></td><td id="dARmoney1"><%= ldARmoney1 %></td><td id="dAPmoney1"><%= ldAPmoney1 %></td><td id="dGrossMargin1"><%= ldGrossMargin1 %></td></tr>
            <tr><td><%= strDay6 %></td><td id="dARmoney2"><%= ldARmoney2 %></td><td id="dAPmoney2"><%= ldAPmoney2 %></td><td id="dGrossMargin2"><%= ldGrossMargin2 %></td></tr>
            <tr><td><%= strDay5 %></td><td id="dARmoney3"><%= ldARmoney3 %></td><td id="dAPmoney3"><%= ldAPmoney3 %></td><td id="dGrossMargin3"><%= ldGrossMargin3 %></td></tr>
            <tr><td><%= strDay4 %></td><td id="dARmoney4"><%= ldARmoney4 %></td><td id="dAPmoney4"><%= ldAPmoney4 %></td><td id="dGrossMargin4"><%= ldGrossMargin4 %></td></tr>
            <tr><td><%= strDay3 %></td><td id="dARmoney5"><%= ldARmoney5 %></td><td id="dAPmoney5"><%= ldAPmoney5 %></td><td id="dGrossMargin5"><%= ldGrossMargin5 %></td></tr>
            <tr><td><%= strDay2 %></td><td id="dARmoney6"><%= ldARmoney6 %></td><td id="dAPmoney6"><%= ldAPmoney6 %></td><td id="dGrossMargin6"><%= ldGrossMargin6 %></td></tr>
            <tr><td><%= strDay1 %></td><td id="dARmoney7"><%= ldARmoney7 %></td><td id="dAPmoney7"><%= ldAPmoney7 %></td><td id="dGrossMargin7"><%= ldGrossMargin7 %></td></tr>
        </table>
    </form>
</body>
</html>

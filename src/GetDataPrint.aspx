<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.GetDataPrint" %>

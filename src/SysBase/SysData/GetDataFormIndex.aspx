<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysBase_SysData_GetDataFormIndex" %>

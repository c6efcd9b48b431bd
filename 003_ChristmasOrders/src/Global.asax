<%@ Application Codebehind="Default.3.aspx.vb" Inherits="ChristmasOrders.Global_asax" Language="VB" %>

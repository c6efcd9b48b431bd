<%@ Application Codebehind="Global.asax.vb" Inherits="ChristmasOrders.Global_asax" Language="VB" %>

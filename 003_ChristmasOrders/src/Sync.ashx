<%@ WebHandler Language="VB" CodeBehind="Sync.ashx.vb" Class="ChristmasOrders.Sync" %>

<%@ WebHandler Language="VB" CodeBehind="Email.ashx.vb" Class="ChristmasOrders.Email" %>

<%@ Control Language="VB" AutoEventWireup="false" CodeBehind="StripePayment.ascx.vb" Inherits="ChristmasOrders.StripePayment" %>
<div class="card card-body my-3">
    <div id="stripe_card_element"></div>
</div>

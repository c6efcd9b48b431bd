// Card payment for StripePayment.ascx. The control starts it with
//   new ValtatiaStripe(publishableKey, clientSecret, "#stripe_card_element", controlUniqueID)
// It mounts a Stripe Elements card field, and on "Pay" confirms the PaymentIntent, then posts
// back to the control: an empty argument on success, the Stripe error as JSON ({code, message})
// on failure. Needs https://js.stripe.com/v3/ (the control registers it first).
function ValtatiaStripe(publishableKey, clientSecret, cardSelector, postbackTarget) {
    var self = this;
    var container = document.querySelector(cardSelector);
    var button = document.createElement("button");
    button.type = "button";
    button.className = "btn btn-primary mt-3";
    button.textContent = "Pay";
    container.parentNode.appendChild(button);

    this.stripe = Stripe(publishableKey);
    this.card = this.stripe.elements().create("card", { hidePostalCode: true });
    this.card.mount(cardSelector);

    button.addEventListener("click", function () {
        button.disabled = true;
        self.stripe.confirmCardPayment(clientSecret, { payment_method: { card: self.card } }).then(function (result) {
            if (result.error) {
                __doPostBack(postbackTarget, JSON.stringify({ code: result.error.code, message: result.error.message }));
            } else {
                __doPostBack(postbackTarget, "");
            }
        });
    });
}

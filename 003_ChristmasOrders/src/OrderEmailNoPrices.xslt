<?xml version="1.0" encoding="utf-8"?>
<!--
  Order confirmation e-mail without prices, used when Config.ShowPrices is off (OrderEmail.xslt otherwise).
  Input: Email/{Config/CompanyName, Header/..., Body/Line*} as built by EmailProcessor.SendOrderEmail.
  The subject is the text of the xsl:message.
-->
<xsl:stylesheet version="1.0"
    xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:ext="urn:XsltExtensions"
    exclude-result-prefixes="ext">
  <xsl:output method="html" indent="yes" encoding="utf-8"/>

  <xsl:template match="/Email">
    <xsl:message>Your <xsl:value-of select="Header/Occasion"/> order with <xsl:value-of select="Config/CompanyName"/> (<xsl:value-of select="Header/PurchaseOrderNo"/>)</xsl:message>
    <html>
      <body>
        <p>Dear <xsl:value-of select="concat(Header/FirstName, ' ', Header/LastName)"/>,</p>
        <p>Thank you for your <xsl:value-of select="Header/Occasion"/> order with <xsl:value-of select="Config/CompanyName"/>.</p>
        <p>
          Order number: <xsl:value-of select="Header/PurchaseOrderNo"/><br/>
          Delivery date: <xsl:value-of select="ext:FormatDateTime(string(Header/DeliveryDate), 'dddd d MMMM yyyy')"/><br/>
          Phone: <xsl:value-of select="Header/Phone"/>
        </p>
        <table border="1" cellpadding="4" cellspacing="0">
          <tr>
            <th>Quantity</th>
            <th>Code</th>
            <th>Product</th>
            <th>Notes</th>
          </tr>
          <xsl:for-each select="Body/Line">
            <tr>
              <td><xsl:value-of select="concat(ext:FormatQuantity(number(Quantity), string(WeightBased)), ' ', ext:GetMeasure(string(WeightBased)))"/></td>
              <td><xsl:value-of select="Code"/></td>
              <td><xsl:value-of select="Name"/></td>
              <td><xsl:value-of select="Notes"/></td>
            </tr>
          </xsl:for-each>
        </table>
        <xsl:if test="string(Header/Notes) != ''">
          <p>Notes: <xsl:value-of select="Header/Notes"/></p>
        </xsl:if>
        <p>Regards,<br/><xsl:value-of select="Config/CompanyName"/></p>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>

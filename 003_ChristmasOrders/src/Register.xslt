<?xml version="1.0" encoding="utf-8"?>
<!--
  Invitation e-mail for a new admin account (Invite). Input: Email/{Config/CompanyName, User/{Email, DisplayName, ResetKey}}
  as built by EmailProcessor.SendInvitation. The subject is the text of the xsl:message.
-->
<xsl:stylesheet version="1.0"
    xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:ext="urn:XsltExtensions"
    exclude-result-prefixes="ext">
  <xsl:output method="html" indent="yes" encoding="utf-8"/>

  <xsl:template match="/Email">
    <xsl:variable name="link" select="concat(ext:ResolveUrl('~/admin/ResetPassword.aspx'), '?key=', User/ResetKey)"/>
    <xsl:message>You are invited to <xsl:value-of select="Config/CompanyName"/> orders admin</xsl:message>
    <html>
      <body>
        <p>Hello <xsl:value-of select="User/DisplayName"/>,</p>
        <p>An account has been made for you (<xsl:value-of select="User/Email"/>) on the <xsl:value-of select="Config/CompanyName"/> orders admin site. To set your password, open this link:</p>
        <p><a href="{$link}"><xsl:value-of select="$link"/></a></p>
        <p>Regards,<br/><xsl:value-of select="Config/CompanyName"/></p>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>

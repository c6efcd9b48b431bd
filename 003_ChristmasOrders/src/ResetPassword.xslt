<?xml version="1.0" encoding="utf-8"?>
<!--
  Password reset e-mail (ForgotPassword). Input: Email/{Config/CompanyName, User/{Email, DisplayName, ResetKey}}
  as built by EmailProcessor.SendPasswordReset. The subject is the text of the xsl:message.
-->
<xsl:stylesheet version="1.0"
    xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:ext="urn:XsltExtensions"
    exclude-result-prefixes="ext">
  <xsl:output method="html" indent="yes" encoding="utf-8"/>

  <xsl:template match="/Email">
    <xsl:variable name="link" select="concat(ext:ResolveUrl('~/admin/ResetPassword.aspx'), '?key=', User/ResetKey)"/>
    <xsl:message>Reset your <xsl:value-of select="Config/CompanyName"/> password</xsl:message>
    <html>
      <body>
        <p>Hello <xsl:value-of select="User/DisplayName"/>,</p>
        <p>A password reset was asked for your account <xsl:value-of select="User/Email"/>. To choose a new password, open this link:</p>
        <p><a href="{$link}"><xsl:value-of select="$link"/></a></p>
        <p>If you did not ask for this, you can ignore this e-mail.</p>
        <p>Regards,<br/><xsl:value-of select="Config/CompanyName"/></p>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>

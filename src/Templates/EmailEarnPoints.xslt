<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform" xmlns:ext="urn:XsltExtensions" exclude-result-prefixes="ext">
  <xsl:output method="html" encoding="utf-8" />
  <xsl:template match="/Voucher">
    <xsl:value-of select="ext:SetSubject(concat('You earned ', PointsEarned, ' points'))" />
    <html>
      <body>
        <h1>Your points voucher</h1>
        <p>You earned <xsl:value-of select="PointsEarned" /> points on a purchase of <xsl:value-of select="ext:FormatCurrency(number(MoneySpent))" />.</p>
        <p>Scan this code to collect them:</p>
        <p><xsl:value-of select="ext:EmbedQrCode(Token)" disable-output-escaping="yes" /></p>
        <p>Voucher code: <xsl:value-of select="Token" /> (order <xsl:value-of select="OrderID" />)</p>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>

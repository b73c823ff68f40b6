<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform" xmlns:ext="urn:XsltExtensions" exclude-result-prefixes="ext">
  <xsl:output method="html" encoding="utf-8" />
  <xsl:template match="/Voucher">
    <xsl:value-of select="ext:SetSubject(concat('You spent ', PointsSpent, ' points'))" />
    <html>
      <body>
        <h1>Your points payment</h1>
        <p>You spent <xsl:value-of select="PointsSpent" /> points on a purchase of <xsl:value-of select="ext:FormatCurrency(number(MoneySpent))" />, and earned <xsl:value-of select="PointsEarned" /> points.</p>
        <p><xsl:value-of select="ext:EmbedQrCode(Token)" disable-output-escaping="yes" /></p>
        <p>Voucher code: <xsl:value-of select="Token" /> (order <xsl:value-of select="OrderID" />)</p>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>

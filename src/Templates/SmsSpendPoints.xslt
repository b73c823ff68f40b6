<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text" encoding="utf-8" />
  <xsl:template match="/Voucher">You spent <xsl:value-of select="PointsSpent" /> points. Your voucher: <xsl:value-of select="Link" /></xsl:template>
</xsl:stylesheet>

<?xml version="1.0"?>
<!-- Results: one table of relationships by flow regimes, eco values. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:import href="EFMcommon.xsl"/>
  <xsl:variable name="lang"/>
  <xsl:variable name="decimal_separator"/>
  <xsl:variable name="group_separator"/>
  <xsl:variable name="layout" select="'basic'"/>
  <xsl:variable name="show" select="'ecovalue'"/>
</xsl:stylesheet>

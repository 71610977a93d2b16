<?xml version="1.0"?>
<!-- Results: a table a relationship, eco values only. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:import href="EFMcommon.xsl"/>
  <xsl:variable name="lang"/>
  <xsl:variable name="decimal_separator"/>
  <xsl:variable name="group_separator"/>
  <xsl:variable name="show" select="'ecovalue'"/>
</xsl:stylesheet>

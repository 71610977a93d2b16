<?xml version="1.0"?>
<!-- Number formats by culture. For a style sheet with a number_formats variable, the program
     reads the separators of the reader's culture here (modMain.TransformXML2); a culture not
     listed takes the system's. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:decimal-format name="en-US" grouping-separator="," decimal-separator="."/>
  <xsl:decimal-format name="en-GB" grouping-separator="," decimal-separator="."/>
  <xsl:decimal-format name="es-ES" grouping-separator="." decimal-separator=","/>
  <xsl:decimal-format name="es-MX" grouping-separator="," decimal-separator="."/>
  <xsl:decimal-format name="fr-FR" grouping-separator="&#160;" decimal-separator=","/>
  <xsl:decimal-format name="de-DE" grouping-separator="." decimal-separator=","/>
  <xsl:decimal-format name="it-IT" grouping-separator="." decimal-separator=","/>
  <xsl:decimal-format name="pt-BR" grouping-separator="." decimal-separator=","/>
  <xsl:decimal-format name="nl-NL" grouping-separator="." decimal-separator=","/>
  <xsl:decimal-format name="zh-CN" grouping-separator="," decimal-separator="."/>
  <xsl:decimal-format name="ja-JP" grouping-separator="," decimal-separator="."/>
</xsl:stylesheet>

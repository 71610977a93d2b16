<?xml version="1.0"?>
<!-- Shared by the program's style sheets: turns efmoutput.xml, efmdatasummary.xml and the
     arrays XML into HTML tables. A sheet that imports it sets show, layout and inverted, and
     holds the lang, decimal_separator and group_separator variables the program fills in. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" indent="yes"/>

  <xsl:variable name="lang" select="''"/>
  <xsl:variable name="decimal_separator" select="''"/>
  <xsl:variable name="group_separator" select="''"/>
  <!-- What the results show: flowstage, flow, stage, ecovalue, summation or hypothesis. -->
  <xsl:variable name="show" select="'flowstage'"/>
  <!-- standard: a table a relationship; basic: one table of relationships by flow regimes. -->
  <xsl:variable name="layout" select="'standard'"/>
  <!-- yes: the basic table has a row a flow regime instead. -->
  <xsl:variable name="inverted" select="'no'"/>

  <xsl:variable name="dec">
    <xsl:choose>
      <xsl:when test="string-length($decimal_separator) = 1"><xsl:value-of select="$decimal_separator"/></xsl:when>
      <xsl:otherwise>.</xsl:otherwise>
    </xsl:choose>
  </xsl:variable>
  <xsl:variable name="grp">
    <xsl:choose>
      <xsl:when test="string-length($group_separator) = 1"><xsl:value-of select="$group_separator"/></xsl:when>
      <xsl:otherwise>,</xsl:otherwise>
    </xsl:choose>
  </xsl:variable>
  <xsl:variable name="results" select="/output/finalresults"/>
  <xsl:variable name="rels" select="$results/*[Options]"/>
  <xsl:variable name="regimes" select="$results/datasetinfo/dataset"/>
  <!-- One of each sum a relationship with Ecovalue summation wrote: summation, paired, total. -->
  <xsl:variable name="sums" select="$rels/dataset[@summation][1]/@summation | $rels/dataset[@paired][1]/@paired | $rels/dataset[@total][1]/@total"/>

  <xsl:template match="/">
    <html lang="{$lang}">
      <head>
        <title>EFM</title>
        <style>table{border-collapse:collapse;margin-bottom:1em} th,td{border:1px solid #999;padding:2px 6px} td{text-align:right}</style>
      </head>
      <body>
        <xsl:if test="/*/@background"><xsl:attribute name="background"><xsl:value-of select="/*/@background"/></xsl:attribute></xsl:if>
        <xsl:apply-templates select="*"/>
      </body>
    </html>
  </xsl:template>

  <!-- A number in the reader's format; -901 (not computed) shows as n/a, text as it is. -->
  <xsl:template name="num">
    <xsl:param name="v"/>
    <xsl:choose>
      <xsl:when test="string(number($v)) = 'NaN'"><xsl:value-of select="$v"/></xsl:when>
      <xsl:when test="number($v) = -901">n/a</xsl:when>
      <xsl:otherwise><xsl:value-of select="translate(format-number($v, '#,##0.###'), ',.', concat($grp, $dec))"/></xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <!-- One value of a dataset's results (Q, Z or Freq); a range lookup gives "min to max". -->
  <xsl:template name="qz">
    <xsl:param name="a"/>
    <xsl:for-each select="QZ">
      <xsl:if test="position() &gt; 1"> to </xsl:if>
      <xsl:call-template name="num"><xsl:with-param name="v" select="@*[name() = $a]"/></xsl:call-template>
    </xsl:for-each>
  </xsl:template>

  <xsl:template match="output">
    <h1>EFM results</h1>
    <xsl:choose>
      <xsl:when test="$layout = 'basic'"><xsl:call-template name="matrix"/></xsl:when>
      <xsl:otherwise><xsl:apply-templates select="$rels"/></xsl:otherwise>
    </xsl:choose>
    <xsl:if test="$regimes/item">
      <h2>Confidence indexes</h2>
      <table>
        <tr><th>Flow regime</th><xsl:for-each select="$results/ConfTrackDesc/item"><th><xsl:value-of select="concat(@index, ' ', @description)"/></th></xsl:for-each></tr>
        <xsl:for-each select="$regimes[item]">
          <tr><th><xsl:value-of select="@name"/></th>
            <xsl:for-each select="item"><td><xsl:call-template name="num"><xsl:with-param name="v" select="@value"/></xsl:call-template></td></xsl:for-each>
          </tr>
        </xsl:for-each>
      </table>
    </xsl:if>
  </xsl:template>

  <!-- Standard layout: a relationship and a row for each flow regime. -->
  <xsl:template match="*[Options]">
    <xsl:variable name="values" select="$show != 'ecovalue' and $show != 'summation' and $show != 'hypothesis'"/>
    <h2><xsl:value-of select="@name"/></h2>
    <p><xsl:value-of select="@statistic"/></p>
    <table>
      <tr>
        <th>Flow regime</th>
        <xsl:if test="$show = 'flowstage' or $show = 'flow'"><th>Flow</th></xsl:if>
        <xsl:if test="$show = 'flowstage' or $show = 'stage'"><th>Stage</th></xsl:if>
        <xsl:if test="$values"><th>Freq</th><th>Water year</th></xsl:if>
        <th>Eco value</th><th>Change %</th><th>Hypothesis</th><th>Diagnostic</th>
      </tr>
      <xsl:for-each select="dataset">
        <tr>
          <th><xsl:value-of select="@name"/><xsl:if test="@reference = -1"> (reference)</xsl:if></th>
          <xsl:if test="$show = 'flowstage' or $show = 'flow'"><td><xsl:call-template name="qz"><xsl:with-param name="a" select="'Q'"/></xsl:call-template></td></xsl:if>
          <xsl:if test="$show = 'flowstage' or $show = 'stage'"><td><xsl:call-template name="qz"><xsl:with-param name="a" select="'Z'"/></xsl:call-template></td></xsl:if>
          <xsl:if test="$values">
            <td><xsl:call-template name="qz"><xsl:with-param name="a" select="'Freq'"/></xsl:call-template></td>
            <td><xsl:value-of select="QZ[1]/@WY[. != 0]"/></td>
          </xsl:if>
          <td><xsl:call-template name="num"><xsl:with-param name="v" select="@ecovalue"/></xsl:call-template></td>
          <td><xsl:call-template name="num"><xsl:with-param name="v" select="@deltapercent"/></xsl:call-template></td>
          <td><xsl:value-of select="@hypothesis"/></td>
          <td style="text-align:left"><xsl:value-of select="@diagnostic"/></td>
        </tr>
      </xsl:for-each>
    </table>
  </xsl:template>

  <!-- Basic layout: one value a relationship and flow regime. -->
  <xsl:template name="matrix">
    <table>
      <xsl:choose>
        <xsl:when test="$inverted = 'yes'">
          <tr><th>Flow regime</th><xsl:for-each select="$rels"><th><xsl:value-of select="@name"/></th></xsl:for-each>
            <xsl:if test="$show = 'summation'"><xsl:for-each select="$sums"><th><xsl:value-of select="concat(name(), ': ', ../../@name)"/></th></xsl:for-each></xsl:if></tr>
          <xsl:for-each select="$regimes">
            <xsl:variable name="id" select="@id"/>
            <tr><th><xsl:value-of select="@name"/></th>
              <xsl:for-each select="$rels"><td><xsl:apply-templates select="dataset[@id = $id]" mode="cell"/></td></xsl:for-each>
              <xsl:if test="$show = 'summation'"><xsl:for-each select="$sums"><td><xsl:call-template name="sum"><xsl:with-param name="id" select="$id"/></xsl:call-template></td></xsl:for-each></xsl:if>
            </tr>
          </xsl:for-each>
        </xsl:when>
        <xsl:otherwise>
          <tr><th>Relationship</th><xsl:for-each select="$regimes"><th><xsl:value-of select="@name"/></th></xsl:for-each></tr>
          <xsl:for-each select="$rels">
            <xsl:variable name="rel" select="."/>
            <tr><th><xsl:value-of select="@name"/></th>
              <xsl:for-each select="$regimes"><xsl:variable name="id" select="@id"/><td><xsl:apply-templates select="$rel/dataset[@id = $id]" mode="cell"/></td></xsl:for-each>
            </tr>
          </xsl:for-each>
          <xsl:if test="$show = 'summation'">
            <xsl:for-each select="$sums">
              <xsl:variable name="sum" select="."/>
              <tr><th><xsl:value-of select="concat(name(), ': ', ../../@name)"/></th>
                <xsl:for-each select="$regimes"><td><xsl:call-template name="sum"><xsl:with-param name="id" select="@id"/><xsl:with-param name="sum" select="$sum"/></xsl:call-template></td></xsl:for-each></tr>
            </xsl:for-each>
          </xsl:if>
        </xsl:otherwise>
      </xsl:choose>
    </table>
  </xsl:template>

  <xsl:template match="dataset" mode="cell">
    <xsl:choose>
      <xsl:when test="$show = 'ecovalue' or $show = 'summation'"><xsl:call-template name="num"><xsl:with-param name="v" select="@ecovalue"/></xsl:call-template></xsl:when>
      <xsl:when test="$show = 'hypothesis'">
        <xsl:value-of select="@hypothesis"/>
        <xsl:if test="@deltapercent"> (<xsl:call-template name="num"><xsl:with-param name="v" select="@deltapercent"/></xsl:call-template> %)</xsl:if>
      </xsl:when>
      <xsl:when test="@ok = 'false'">n/a</xsl:when>
      <xsl:when test="$show = 'flow'"><xsl:call-template name="qz"><xsl:with-param name="a" select="'Q'"/></xsl:call-template></xsl:when>
      <xsl:when test="$show = 'stage'"><xsl:call-template name="qz"><xsl:with-param name="a" select="'Z'"/></xsl:call-template></xsl:when>
      <xsl:otherwise>
        <xsl:call-template name="qz"><xsl:with-param name="a" select="'Q'"/></xsl:call-template> /
        <xsl:call-template name="qz"><xsl:with-param name="a" select="'Z'"/></xsl:call-template>
      </xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <!-- A flow regime's value of one of the sums: the same attribute of its dataset. -->
  <xsl:template name="sum">
    <xsl:param name="id"/>
    <xsl:param name="sum" select="."/>
    <xsl:call-template name="num"><xsl:with-param name="v" select="$sum/../../dataset[@id = $id]/@*[name() = name($sum)]"/></xsl:call-template>
  </xsl:template>

  <!-- efmdatasummary.xml -->
  <xsl:template match="Summary">
    <h1>Data summary: <xsl:value-of select="@project"/></h1>
    <table>
      <tr><th>Relationship</th><th>Flow regime</th><th>Period</th><th>Water years</th><th>Days</th>
        <th>Missing flow</th><th>Flow min</th><th>Flow mean</th><th>Flow max</th>
        <th>Missing stage</th><th>Stage min</th><th>Stage mean</th><th>Stage max</th></tr>
      <xsl:for-each select="DataSets/DataSet">
        <tr><th><xsl:value-of select="@relationship"/></th><th><xsl:value-of select="@regime"/></th>
          <td><xsl:value-of select="concat(@starting, ' - ', @ending)"/></td><td><xsl:value-of select="@wateryears"/></td>
          <xsl:for-each select="@days | @flowmissing | @flowmin | @flowmean | @flowmax | @stagemissing | @stagemin | @stagemean | @stagemax">
            <td><xsl:call-template name="num"><xsl:with-param name="v" select="."/></xsl:call-template></td>
          </xsl:for-each>
        </tr>
      </xsl:for-each>
    </table>
  </xsl:template>

  <!-- The arrays of a relationship on a flow regime. -->
  <xsl:template match="arrays">
    <h1><xsl:value-of select="concat(@relationship, ': ', @regime)"/></h1>
    <xsl:call-template name="rows"><xsl:with-param name="rows" select="result"/></xsl:call-template>
    <h2>Water years</h2>
    <xsl:call-template name="rows"><xsl:with-param name="rows" select="wateryears/wy"/></xsl:call-template>
    <h2>Steps</h2>
    <xsl:call-template name="rows"><xsl:with-param name="rows" select="steps/step"/></xsl:call-template>
  </xsl:template>

  <!-- A table of elements, a column for each attribute of the first. -->
  <xsl:template name="rows">
    <xsl:param name="rows"/>
    <table>
      <tr><xsl:for-each select="$rows[1]/@*"><th><xsl:value-of select="name()"/></th></xsl:for-each></tr>
      <xsl:for-each select="$rows">
        <tr><xsl:for-each select="@*"><td>
          <xsl:choose>
            <xsl:when test="name() = 'year' or name() = 'WY'"><xsl:value-of select="."/></xsl:when>
            <xsl:otherwise><xsl:call-template name="num"><xsl:with-param name="v" select="."/></xsl:call-template></xsl:otherwise>
          </xsl:choose>
        </td></xsl:for-each></tr>
      </xsl:for-each>
    </table>
  </xsl:template>
</xsl:stylesheet>

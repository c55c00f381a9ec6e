<?xml version="1.0" encoding="utf-8"?>
<!-- Command XML to its compact form (details box of the command sequence dialog).
     bi:command           -> element named by its type
     bi:param, no children (and no list index) -> attribute NAME="value" of the enclosing element
     bi:param with children -> element NAME (with value= and index= when it has them)
     other bi tags        -> element labelled by the tag list ($TAGLISTFILE), attributes kept
     e.g. <bi:command type="SET_ITEM_PARAMETERS"><bi:param name="TARGET_ITEM_REF" value="CHART_ITEM_1"/>
            <bi:cmd_item_parameters type="CHART_ITEM"><bi:param name="WIDTH" value="300"/></bi:cmd_item_parameters></bi:command>
       -> <SET_ITEM_PARAMETERS TARGET_ITEM_REF="CHART_ITEM_1"><ITEM_PARAMETERS type="CHART_ITEM" WIDTH="300" /></SET_ITEM_PARAMETERS> -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:bi="http://xml.sap.com/2005/01/bi/wad/bisp" exclude-result-prefixes="bi">
  <xsl:output method="xml" indent="yes" omit-xml-declaration="yes" />
  <xsl:param name="TAGLISTFILE" select="/.." />

  <!-- a name made usable as an XML name -->
  <xsl:template name="xmlname">
    <xsl:param name="n" />
    <xsl:variable name="t" select="translate(normalize-space($n), ' /:()[]{}=,;&amp;#@!?*+$%', '______________________')" />
    <xsl:choose>
      <xsl:when test="$t = ''">_</xsl:when>
      <xsl:when test="contains('0123456789-.', substring($t, 1, 1))">_<xsl:value-of select="$t" /></xsl:when>
      <xsl:otherwise><xsl:value-of select="$t" /></xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <xsl:template match="/">
    <xsl:apply-templates select="*" />
  </xsl:template>

  <!-- simple parameters of an element become its attributes, the rest its children -->
  <xsl:template name="content">
    <xsl:for-each select="bi:param[not(*) and not(@index)]">
      <xsl:variable name="an"><xsl:call-template name="xmlname"><xsl:with-param name="n" select="@name" /></xsl:call-template></xsl:variable>
      <xsl:attribute name="{$an}"><xsl:value-of select="@value" /></xsl:attribute>
    </xsl:for-each>
    <xsl:apply-templates select="*[not(self::bi:param[not(*) and not(@index)])] | text()[normalize-space(.) != '']" />
  </xsl:template>

  <xsl:template match="bi:command">
    <xsl:variable name="en"><xsl:call-template name="xmlname"><xsl:with-param name="n" select="@type" /></xsl:call-template></xsl:variable>
    <xsl:element name="{$en}">
      <xsl:call-template name="content" />
    </xsl:element>
  </xsl:template>

  <xsl:template match="bi:param">
    <xsl:variable name="en"><xsl:call-template name="xmlname"><xsl:with-param name="n" select="@name" /></xsl:call-template></xsl:variable>
    <xsl:element name="{$en}">
      <xsl:copy-of select="@value | @index" />
      <xsl:call-template name="content" />
    </xsl:element>
  </xsl:template>

  <xsl:template match="bi:*">
    <xsl:variable name="ln" select="local-name()" />
    <xsl:variable name="label" select="$TAGLISTFILE/taglist/tag[@name = $ln]/@label" />
    <xsl:variable name="en">
      <xsl:choose>
        <xsl:when test="$label"><xsl:value-of select="$label" /></xsl:when>
        <xsl:otherwise><xsl:value-of select="$ln" /></xsl:otherwise>
      </xsl:choose>
    </xsl:variable>
    <xsl:element name="{$en}">
      <xsl:for-each select="@*[namespace-uri() = '']"><xsl:attribute name="{local-name()}"><xsl:value-of select="." /></xsl:attribute></xsl:for-each>
      <xsl:call-template name="content" />
    </xsl:element>
  </xsl:template>

  <!-- anything else (e.g. HTML inside a parameter) is shown as it is -->
  <xsl:template match="*">
    <xsl:copy-of select="." />
  </xsl:template>
  <xsl:template match="text()">
    <xsl:value-of select="normalize-space(.)" />
  </xsl:template>
</xsl:stylesheet>

<?xml version="1.0" encoding="utf-8"?>
<!-- Commands to JavaScript (Create with Wizard of the script editor).
     Input: a parameter (e.g. bi:param name="SCRIPT") whose bi:command children were made by the command wizard.
     Output: one line a command, the call a web page makes to run it:
       executeCommand({"command":"TYPE","PARAM":"value","COMPOSITE":{"SUB":"value"},"cmd_item_parameters":{"type":"CHART_ITEM","WIDTH":"300"}});
     A parameter with children becomes an object (its own value under "value"), list entries get their
     index in the key ("BUTTON[1]"), commands nested in a parameter a "commands" array, other bi tags
     (e.g. bi:text) an object of their attributes. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:bi="http://xml.sap.com/2005/01/bi/wad/bisp">
  <xsl:output method="text" encoding="utf-8" />

  <xsl:template match="/">
    <xsl:for-each select="/bi:command | /*/bi:command">
      <xsl:text>executeCommand(</xsl:text>
      <xsl:apply-templates select="." mode="object" />
      <xsl:text>);&#10;</xsl:text>
    </xsl:for-each>
  </xsl:template>

  <!-- a command as object -->
  <xsl:template match="bi:command" mode="object">
    <xsl:text>{"command":</xsl:text>
    <xsl:call-template name="str"><xsl:with-param name="s" select="@type" /></xsl:call-template>
    <xsl:apply-templates select="*" mode="member" />
    <xsl:text>}</xsl:text>
  </xsl:template>

  <!-- members of an object: parameters, commands, other bi tags -->
  <xsl:template match="bi:param" mode="member">
    <xsl:text>,</xsl:text>
    <xsl:call-template name="str">
      <xsl:with-param name="s">
        <xsl:value-of select="@name" />
        <xsl:if test="@index">[<xsl:value-of select="@index" />]</xsl:if>
      </xsl:with-param>
    </xsl:call-template>
    <xsl:text>:</xsl:text>
    <xsl:choose>
      <xsl:when test="*">
        <xsl:text>{</xsl:text>
        <xsl:choose>
          <xsl:when test="@value">
            <xsl:text>"value":</xsl:text>
            <xsl:call-template name="str"><xsl:with-param name="s" select="@value" /></xsl:call-template>
            <xsl:apply-templates select="*" mode="member" />
          </xsl:when>
          <xsl:otherwise>
            <xsl:variable name="m"><xsl:apply-templates select="*" mode="member" /></xsl:variable>
            <xsl:value-of select="substring($m, 2)" />
          </xsl:otherwise>
        </xsl:choose>
        <xsl:text>}</xsl:text>
      </xsl:when>
      <xsl:otherwise>
        <xsl:call-template name="str"><xsl:with-param name="s" select="@value" /></xsl:call-template>
      </xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <xsl:template match="bi:command" mode="member">
    <xsl:if test="not(preceding-sibling::bi:command)">
      <xsl:text>,"commands":[</xsl:text>
      <xsl:for-each select="../bi:command">
        <xsl:if test="position() &gt; 1">,</xsl:if>
        <xsl:apply-templates select="." mode="object" />
      </xsl:for-each>
      <xsl:text>]</xsl:text>
    </xsl:if>
  </xsl:template>

  <xsl:template match="bi:*" mode="member">
    <xsl:text>,</xsl:text>
    <xsl:call-template name="str"><xsl:with-param name="s" select="local-name()" /></xsl:call-template>
    <xsl:text>:{</xsl:text>
    <xsl:variable name="m">
      <xsl:for-each select="@*">
        <xsl:text>,</xsl:text>
        <xsl:call-template name="str"><xsl:with-param name="s" select="local-name()" /></xsl:call-template>
        <xsl:text>:</xsl:text>
        <xsl:call-template name="str"><xsl:with-param name="s" select="." /></xsl:call-template>
      </xsl:for-each>
      <xsl:apply-templates select="*" mode="member" />
    </xsl:variable>
    <xsl:value-of select="substring($m, 2)" />
    <xsl:text>}</xsl:text>
  </xsl:template>

  <xsl:template match="*" mode="member" />

  <!-- a JavaScript string literal -->
  <xsl:template name="str">
    <xsl:param name="s" />
    <xsl:text>"</xsl:text>
    <xsl:call-template name="esc"><xsl:with-param name="s" select="string($s)" /></xsl:call-template>
    <xsl:text>"</xsl:text>
  </xsl:template>
  <xsl:template name="esc">
    <xsl:param name="s" />
    <xsl:variable name="s1"><xsl:call-template name="rep"><xsl:with-param name="s" select="$s" /><xsl:with-param name="a" select="'\'" /><xsl:with-param name="b" select="'\\'" /></xsl:call-template></xsl:variable>
    <xsl:variable name="s2"><xsl:call-template name="rep"><xsl:with-param name="s" select="$s1" /><xsl:with-param name="a" select="'&quot;'" /><xsl:with-param name="b" select="'\&quot;'" /></xsl:call-template></xsl:variable>
    <xsl:variable name="s3"><xsl:call-template name="rep"><xsl:with-param name="s" select="$s2" /><xsl:with-param name="a" select="'&#10;'" /><xsl:with-param name="b" select="'\n'" /></xsl:call-template></xsl:variable>
    <xsl:variable name="s4"><xsl:call-template name="rep"><xsl:with-param name="s" select="$s3" /><xsl:with-param name="a" select="'&#13;'" /><xsl:with-param name="b" select="'\r'" /></xsl:call-template></xsl:variable>
    <xsl:call-template name="rep"><xsl:with-param name="s" select="$s4" /><xsl:with-param name="a" select="'&#9;'" /><xsl:with-param name="b" select="'\t'" /></xsl:call-template>
  </xsl:template>
  <!-- every a in s replaced by b -->
  <xsl:template name="rep">
    <xsl:param name="s" />
    <xsl:param name="a" />
    <xsl:param name="b" />
    <xsl:choose>
      <xsl:when test="contains($s, $a)">
        <xsl:value-of select="concat(substring-before($s, $a), $b)" />
        <xsl:call-template name="rep"><xsl:with-param name="s" select="substring-after($s, $a)" /><xsl:with-param name="a" select="$a" /><xsl:with-param name="b" select="$b" /></xsl:call-template>
      </xsl:when>
      <xsl:otherwise><xsl:value-of select="$s" /></xsl:otherwise>
    </xsl:choose>
  </xsl:template>
</xsl:stylesheet>

<?xml version="1.0" encoding="UTF-8"?>
<!-- A CDA document of the DMP as a page (RechercheDocumentsDMP: "CDA", temp\result.html): its title,
     date, patient and author, then each section of a structured body (title and text), or the media
     type of a non-XML body. The build puts it in the program's temp\ folder, where it is read. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform" xmlns:n1="urn:hl7-org:v3" exclude-result-prefixes="n1">
  <xsl:output method="html" encoding="UTF-8" indent="yes"/>

  <xsl:template match="/n1:ClinicalDocument">
    <html>
      <head>
        <title><xsl:value-of select="n1:title"/></title>
      </head>
      <body>
        <h1><xsl:value-of select="n1:title"/></h1>
        <p>Date : <xsl:call-template name="date"><xsl:with-param name="v" select="n1:effectiveTime/@value"/></xsl:call-template></p>
        <xsl:for-each select="n1:recordTarget/n1:patientRole">
          <p>Patient : <xsl:apply-templates select="n1:patient/n1:name"/>
            <xsl:if test="n1:patient/n1:birthTime/@value"> (né(e) le <xsl:call-template name="date"><xsl:with-param name="v" select="n1:patient/n1:birthTime/@value"/></xsl:call-template>)</xsl:if>
          </p>
        </xsl:for-each>
        <xsl:for-each select="n1:author/n1:assignedAuthor">
          <p>Auteur : <xsl:apply-templates select="n1:assignedPerson/n1:name"/>
            <xsl:if test="n1:representedOrganization/n1:name != ''"> (<xsl:value-of select="n1:representedOrganization/n1:name"/>)</xsl:if>
          </p>
        </xsl:for-each>
        <hr/>
        <xsl:for-each select="n1:component/n1:structuredBody//n1:section">
          <h2><xsl:value-of select="n1:title"/></h2>
          <div><xsl:apply-templates select="n1:text/node()"/></div>
        </xsl:for-each>
        <xsl:for-each select="n1:component/n1:nonXMLBody/n1:text">
          <p>Document joint : <xsl:value-of select="@mediaType"/></p>
        </xsl:for-each>
      </body>
    </html>
  </xsl:template>

  <!-- A name: its given names, then its family name (the first one given). -->
  <xsl:template match="n1:name">
    <xsl:for-each select="n1:prefix | n1:given">
      <xsl:value-of select="."/><xsl:text> </xsl:text>
    </xsl:for-each>
    <xsl:value-of select="n1:family[1]"/>
  </xsl:template>

  <!-- yyyyMMdd[HHmm...] as dd/MM/yyyy [HH:mm]. -->
  <xsl:template name="date">
    <xsl:param name="v"/>
    <xsl:value-of select="concat(substring($v, 7, 2), '/', substring($v, 5, 2), '/', substring($v, 1, 4))"/>
    <xsl:if test="string-length($v) &gt;= 12">
      <xsl:value-of select="concat(' ', substring($v, 9, 2), ':', substring($v, 11, 2))"/>
    </xsl:if>
  </xsl:template>

  <!-- The narrative block of a section as HTML. -->
  <xsl:template match="n1:paragraph"><p><xsl:apply-templates/></p></xsl:template>
  <xsl:template match="n1:list"><ul><xsl:apply-templates/></ul></xsl:template>
  <xsl:template match="n1:list[@listType='ordered']"><ol><xsl:apply-templates/></ol></xsl:template>
  <xsl:template match="n1:item"><li><xsl:apply-templates/></li></xsl:template>
  <xsl:template match="n1:content"><span><xsl:apply-templates/></span></xsl:template>
  <xsl:template match="n1:br"><br/></xsl:template>
  <xsl:template match="n1:table | n1:caption | n1:thead | n1:tbody | n1:tfoot | n1:tr | n1:th | n1:td | n1:sub | n1:sup">
    <xsl:element name="{local-name()}"><xsl:apply-templates/></xsl:element>
  </xsl:template>
  <xsl:template match="n1:*"><xsl:apply-templates/></xsl:template>
</xsl:stylesheet>

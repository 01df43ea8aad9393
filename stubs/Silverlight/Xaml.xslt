<?xml version="1.0"?>
<!-- Stands in for Silverlight's markup compiler: a XAML file's partial class, its named fields and InitializeComponent. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform" xmlns:x="http://schemas.microsoft.com/winfx/2006/xaml">
  <xsl:output method="text"/>
  <xsl:param name="Uri"/>
  <xsl:template match="/*">
Partial Public Class <xsl:value-of select="@x:Class"/>
    <xsl:for-each select="//*[@x:Name]">
    Friend WithEvents <xsl:value-of select="@x:Name"/> As System.Windows.Controls.<xsl:value-of select="local-name()"/>
    </xsl:for-each>
    Public Sub InitializeComponent()
        System.Windows.Application.LoadComponent(Me, New System.Uri("<xsl:value-of select="$Uri"/>", System.UriKind.Relative))<xsl:for-each select="//*[@x:Name]">
        Me.<xsl:value-of select="@x:Name"/> = FindName("<xsl:value-of select="@x:Name"/>")</xsl:for-each>
    End Sub
End Class
</xsl:template>
</xsl:stylesheet>

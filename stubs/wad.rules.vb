' Working replacement for the designer's XSLT rules (com.sap.bi.et.wad.rules): Generic2Compact and Command2Javascript in stubs/data/rules.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.rules
    ''' <summary>
    ''' Rule turning a parameter holding bi:command children into JavaScript, one
    ''' executeCommand({...}); line a command (stylesheet data/rules/Command2Javascript.xsl).
    ''' </summary>
    Public Class Command2Javascript
        Private Shared sRule As Global.com.sap.bi.et.common.BExXMLServices.XsltRule
        Public Shared ReadOnly Property Rule As Global.com.sap.bi.et.common.BExXMLServices.XsltRule
            Get
                If sRule Is Nothing Then sRule = New Global.com.sap.bi.et.common.BExXMLServices.XsltRule(StubData.DataPath("rules", "Command2Javascript.xsl"))
                Return sRule
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Rule turning command XML into its compact form: each command an element named by its
    ''' type, simple parameters as attributes, structured ones as child elements
    ''' (stylesheet data/rules/Generic2Compact.xsl, tag labels from its TAGLISTFILE parameter).
    ''' </summary>
    Public Class Generic2Compact
        Private Shared sRule As Global.com.sap.bi.et.common.BExXMLServices.XsltRule
        Public Shared ReadOnly Property Rule As Global.com.sap.bi.et.common.BExXMLServices.XsltRule
            Get
                If sRule Is Nothing Then sRule = New Global.com.sap.bi.et.common.BExXMLServices.XsltRule(StubData.DataPath("rules", "Generic2Compact.xsl"))
                Return sRule
            End Get
        End Property
    End Class
End Namespace

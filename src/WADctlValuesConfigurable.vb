' Configurable page whose controls come from a step's XML node. Init stores the template, builds
' the pane's controls from the node's tw:pane child, records the VALIDATION attribute and fills
' the controls from the template's XML. ValidateInput calls the pane's own ValidateInput and
' ignores its result, clears highlighting, then applies the validation stylesheet to a copy of the
' template XML. A bi:SAPBIError in the result highlights the named field, raises its text and
' fails; a bi:SAPBIWarning only raises its text.
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports common = com.sap.bi.et.common
Imports wad = com.sap.bi.et.wad

Partial Public Class WADctlValuesConfigurable
    Inherits WADCWControl

    ''' <summary>
    ''' Reads through WorksetPage on every access, so it fails when WorksetPage is Nothing; both
    ''' callers check that first.
    ''' </summary>
    Private ReadOnly Property mXML() As System.Xml.XmlDocument
        Get
            mXML = WorksetPage.XML
        End Get
    End Property

    ''' <summary>
    ''' Returns 1 only when the node has children and a tw:pane child, otherwise 0. WorksetPage is
    ''' assigned even when the node is rejected.
    ''' </summary>
    Public Overrides Function Init(ByVal iData As WebTemplate, ByVal iNode As System.Xml.XmlNode) As Integer
        WorksetPage = iData
        If Not iNode Is Nothing AndAlso Not iNode.FirstChild Is Nothing Then
            ' Read the step number from the XML object
            Dim lStepNumber As Integer = 0
            Try
                ' A missing or non-numeric number attribute is logged and leaves 0; number="3"
                ' gives STEPNUMBER "3".
                lStepNumber = Integer.Parse(CType(iNode, Xml.XmlElement).GetAttribute("number"))
            Catch ex As Exception
                Log.Debug.Exception("Unknown Step?  : " + iNode.OuterXml, ex)
            End Try

            ' Variables handed to the pane while it creates controls; STEPNUMBER is the only one
            ' supplied.
            Dim xProcVArs As New Hashtable()
            xProcVArs.Add("STEPNUMBER", lStepNumber.ToString())

            Dim paneNode As Xml.XmlElement = CType(iNode.SelectSingleNode("./tw:pane", BINamespaceManager.xmlnsmgr), Xml.XmlElement)
            If Not paneNode Is Nothing Then
                ctlConfigurablePane.CreateControls(paneNode, xProcVArs, Nothing)
                ctlConfigurablePane.Width = Me.Width
                ctlConfigurablePane.Height = Me.Height
                ' The pane takes the control's size and also stretches with its right edge.
                ctlConfigurablePane.Anchor = ctlConfigurablePane.Anchor Or System.Windows.Forms.AnchorStyles.Right

                mValidationXSLFN = Nothing
                If iNode.FirstChild Is Nothing Then
                    Log.Debug.Exception("$ INODE is empty : " & iNode.OuterXml, New Exception("BAD CONFIG"))
                End If
                ' GetAttribute yields an empty string when VALIDATION is absent, which
                ' ValidateInputXML treats as no validation.
                mValidationXSLFN = CType(iNode, Xml.XmlElement).GetAttribute("VALIDATION")

                'Auto set the values to current page.
                SetValues()
                Return 1
            Else
                Log.Trace.Fail("Pane is Nothing", "")
            End If
        End If

    End Function
    ' Init values in controls ===================================================
    Private Sub SetValues()
        If WorksetPage Is Nothing Then
            Exit Sub
        End If

        ' An initialpattern takes precedence; a pattern is used only when none exists, and if
        ' neither exists nothing is loaded.
        Dim lNodeAVs As Xml.XmlNode = mXML.SelectSingleNode("//bi:initialpattern", BINamespaceManager.xmlnsmgr)
        If Not lNodeAVs Is Nothing Then
            ctlConfigurablePane.InitData( _
                CType(lNodeAVs, Xml.XmlElement), BINamespaceManager.xmlnsmgr, False)
            Exit Sub
        End If


        lNodeAVs = mXML.SelectSingleNode("//bi:pattern", BINamespaceManager.xmlnsmgr)
        If Not lNodeAVs Is Nothing Then
            ctlConfigurablePane.InitData( _
                CType(lNodeAVs, Xml.XmlElement), BINamespaceManager.xmlnsmgr, False)
            Exit Sub
        End If
    End Sub

    Private mValidationXSLFN As String = Nothing

    Public Overrides Function ValidateInput() As Boolean
        ctlConfigurablePane.ValidateInput()
        ' Because we now take whatever data from BEx we need to reset the highlighting
        Call common.BExControls.BExBCHighLight.HighLightChildren(Me, "", True)

        ' Without a template there is nothing to check, so input is accepted.
        If WorksetPage Is Nothing OrElse mXML Is Nothing Then
            Return True
        End If
        Return ValidateInputXML(mXML)
    End Function

    Private Function ValidateInputXML(ByVal iXMLDoc As Xml.XmlDocument) As Boolean
        ' In Visual Basic, Nothing compares equal to String.Empty, so an unset value also skips
        ' validation.
        If mValidationXSLFN = String.Empty Then
            Return True
        End If
        ' The stylesheet is applied to a separate document loaded from the template XML's text.
        Dim xDocCopy As New common.BExXMLServices.BExXMLDoc()
        xDocCopy.LoadXml(iXMLDoc.OuterXml)

        Dim xDocXSL As Xml.XmlDocument = New common.BExXMLServices.BExXMLDoc()
        xDocXSL.Load(common.BExFileServices.ResolveBWURNSafe(mValidationXSLFN))

        Dim lArgList As New Xml.Xsl.XsltArgumentList()
        Dim xRes As BExXMLDoc = xDocCopy.TransformInplace(xDocXSL, lArgList)

        With xDocCopy
            ' Check the SAPErrors - they overrule !
            Dim xNode As System.Xml.XmlElement = CType(xDocCopy.SelectSingleNode("//bi:SAPBIError", BINamespaceManager.xmlnsmgr), Xml.XmlElement)
            ' An error wins: it is checked first and ends validation, so a warning is only looked
            ' at when there is no error.
            If Not (xNode Is Nothing) Then
                Dim lName As String = xNode.GetAttribute("inputfieldname")
                Call common.BExControls.BExBCHighLight.HighLightChildren(Me, lName, True)
                RaiseSetMessage(xNode.GetAttribute("text"))
                Return False
            End If

            xNode = CType(xDocCopy.SelectSingleNode("//bi:SAPBIWarning", BINamespaceManager.xmlnsmgr), Xml.XmlElement)
            ' A warning shows its text but still accepts the input, and no field is highlighted.
            If Not (xNode Is Nothing) Then
                Dim lName As String = xNode.GetAttribute("inputfieldname")
                RaiseSetMessage(xNode.GetAttribute("text"))
                Return True
            End If

        End With

        Return True
    End Function

End Class

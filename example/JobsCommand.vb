' The example's buttons for J4, J5 and J8's Create with Wizard.
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz

Partial Public Class MainForm
    ''' <summary>The INSTRUCTION parameter of the button group's first button (holds its commands).</summary>
    Private Shared Function Instruction() As XmlElement
        ' The path takes the INSTRUCTION parameter directly below the ACTION parameter anywhere
        ' inside the item BUTTON_GROUP_ITEM_1. Each job calls this when it runs instead of keeping
        ' the element, so it gets whatever element Find returns at that moment.
        Return Find("//bi:item[@name='BUTTON_GROUP_ITEM_1']//bi:param[@name='ACTION']/bi:param[@name='INSTRUCTION']")
    End Function


    ''' <summary>J4, J5 (J8's Create with Wizard is the button of the J8 dialog).</summary>
    Private Sub AddCommandJobs()
        ' Each job hands the dialog its own elements and returns the dialog's result followed by
        ' the INSTRUCTION element's XML after the call, so whatever the dialog put into the
        ' parameter is visible. Here lNode is Nothing while the parent is given, unlike the edit
        ' job below.
        AddJob("J4 New command (button 1)", Function()
                                                   Dim lParent As XmlElement = Instruction()
                                                   Dim lNode As XmlElement = Nothing
                                                   Dim lResult = WADdlgBICommandWizard.Run(lNode, lParent, True, True, Me, Nothing)
                                                   Return lResult.ToString() & vbCrLf & IndentString(lParent)
                                               End Function)
        AddJob("J4 Edit command of button 1", Function()
                                                  Dim lParent As XmlElement = Instruction()
                                                  ' The edit job differs from New by passing the
                                                  ' parameter's first command child as lNode, and by a
                                                  ' trailing 0.
                                                  Dim lNode As XmlElement = WADsBIXDoc.getFirstCommandChild(lParent)
                                                  Dim lResult = WADdlgBICommandWizard.Run(lNode, lParent, True, True, Me, Nothing, 0)
                                                  Return lResult.ToString() & vbCrLf & IndentString(lParent)
                                              End Function)
        AddJob("J4 Free command (RunWithDoc)", Function()
                                                   Dim lNode As XmlElement = Nothing
                                                   ' No parent is given here: RunWithDoc gets the
                                                   ' current template's whole XmlDocument and lNode as
                                                   ' Nothing. The text shows lNode after the call, so
                                                   ' it is Nothing unless the call hands a node back
                                                   ' through it.
                                                   Dim lOK As Boolean = WADdlgBICommandWizard.RunWithDoc(WebTemplateFactory.CurTemplate.XML, lNode, False, Me)
                                                   Return lOK & vbCrLf & IndentString(lNode)
                                               End Function)
        AddJob("J5 Sequence of button 1", Function()
                                              Dim lParent As XmlElement = Instruction()
                                              Dim lResult = WADdlgCommandSequence.Run(lParent, Me, Nothing)
                                              Return lResult.ToString() & vbCrLf & IndentString(lParent)
                                          End Function)
        AddJob("J5 Sequence (parameter instance)", Function()
                                                       Dim lParent As XmlElement = Instruction()
                                                       Dim lItem As XmlElement = Find("//bi:item[@name='BUTTON_GROUP_ITEM_1']")
                                                       ' The parameter set is built for the item with
                                                       ' Nothing as its previous element, where
                                                       ' ParamInstance and InstanceOf pass
                                                       ' getBIPreviousElement instead. The instance of the
                                                       ' INSTRUCTION element is then looked up in that set.
                                                       Dim lInstance As WADcParameterInstance = WADcParameterSet.getParameterSet(lItem, Nothing, WebTemplateFactory.CurTemplate).getParameterInstanceOfChildNode(lParent)
                                                       Dim lResult = WADdlgCommandSequence.Run(lInstance, Me, Nothing)
                                                       Return lResult.ToString() & vbCrLf & IndentString(lParent)
                                                   End Function)
        AddJob("J5 Sequence from its command", Function()
                                                   Dim lParent As XmlElement = Instruction()
                                                   Dim lNode As XmlElement = WADsBIXDoc.getFirstCommandChild(lParent)
                                                   Dim lResult = WADdlgCommandSequence.Run(lNode, lParent, True, True, Me)
                                                   Return lResult.ToString() & vbCrLf & IndentString(lParent)
                                               End Function)
        AddJob("J5 Command of a copy (RunWithDoc)", Function()
                                                        Dim lNode As XmlElement = WADsBIXDoc.getFirstCommandChild(Instruction())
                                                        ' The deep clone is detached from the template, so
                                                        ' changes made to lNode stay off the item's own
                                                        ' command. When the parameter has no command, lNode
                                                        ' stays Nothing and CloneNode is skipped.
                                                        If lNode IsNot Nothing Then lNode = CType(lNode.CloneNode(True), XmlElement)
                                                        Dim lOK As Boolean = WADdlgCommandSequence.RunWithDoc(WebTemplateFactory.CurTemplate.XML, lNode, Me)
                                                        Return lOK & vbCrLf & IndentString(lNode)
                                                    End Function)
    End Sub
End Class

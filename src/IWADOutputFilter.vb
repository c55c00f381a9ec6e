''' <summary>
''' Counterpart of IWADInputFilter, which produces the data file this one consumes.
''' </summary>
Public Interface IWADOutputFilter

    ''' <summary>
    ''' Creates the output file
    ''' </summary>
    ''' <param name="iDataFile"></param>
    ''' <param name="iTargetTemplateFilename"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GenerateFile(ByVal iDataFile As String, ByVal iTargetTemplateFilename As String) As Integer
End Interface

''' <summary>
''' The InputFilter Interface will be used to match the triggers,
''' call the file generator and analyze the regenerated temp file
''' Return a word vector really
''' </summary>
''' <remarks></remarks>
Public Interface IWADInputFilter
    ''' <summary>
    ''' creates a workset datafile and analyzes it
    ''' </summary>
    ''' <param name="iFilename"></param>
    ''' <param name="iTargetDataFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function AnalyzeFile(ByVal iFilename As String, ByVal iTargetDataFile As String) As Integer
End Interface

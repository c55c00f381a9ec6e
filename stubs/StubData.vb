' Part of the stand-ins: where the backend replacement and the designer's files keep their data
' (stubs/data, copied beside the library at build time).
Imports System.IO

Friend Module StubData
    ''' <summary>Full path of a file or folder under the data folder.</summary>
    Friend Function DataPath(ByVal ParamArray iParts As String()) As String
        Dim lDir As String = Path.Combine(Path.GetDirectoryName(GetType(StubData).Assembly.Location), "data")
        Return Path.Combine(lDir, Path.Combine(iParts))
    End Function
End Module

' Stand-in for com.sap.bi.et.common (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common
    Public Class BExEnvironment
        Public Class Commandline
            Public Shared Function HasArg(iArg As String) As Boolean
                Throw New NotImplementedException()
            End Function
            Public Shared Function ArgValue(iArg As String, iDefault As String) As String
                Throw New NotImplementedException()
            End Function
        End Class
    End Class
    Public Class BExFileServices
        Public Shared Function ResolveBWURN(iURN As String) As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function ResolveBWURNSafe(iURN As String) As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function ResolveFilename(iFileName As String) As String
            Throw New NotImplementedException()
        End Function
        Public Shared ReadOnly Property BExURNs As Hashtable
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Function GetEntryAssemblyDirectory() As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetTempPathFN() As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetTempFileNameFN() As String
            Throw New NotImplementedException()
        End Function
        Public Shared Sub SynchronizeDirectoriesFN(iSourceDir As String, iTargetDir As String, iFlag1 As Boolean, iFlag2 As Boolean, iArg5 As Object)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub StringToFileFN(iFileName As String, iContent As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub ExecuteBatchFN(iCommand As String, iArguments As String, iWait As Boolean, iTimeoutMs As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class BExGlobal
        Public Shared Sub InitDialog(iControl As Global.System.Windows.Forms.Control, iArg2 As Object, iFlag3 As Boolean, iFlag4 As Boolean, iFlag5 As Boolean, iFlag6 As Boolean)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class BExRegistryServices
        Public Shared Function RegistryGet(iSection As String, iKey As String, iDefault As String) As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function RegistryGetBool(iSection As String, iKey As String, iDefault As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Sub RegistrySet(iSection As String, iKey As String, iValue As String)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class BExSharedImageList
        Public Shared ReadOnly Property SmallImageList As Global.System.Windows.Forms.ImageList
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Function Image(iIndex As Integer) As Global.System.Drawing.Image
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class BExTextPool
        Public Shared Function BWTextReport(iProgram As String, iKey As String, iDefault As String) As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class BExTexts
        Public Shared Function DetermineReportStatus(iReportName As String) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class BExTrace
        Public Shared ReadOnly Property APPPrefix As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property TrcApp As Global.System.Diagnostics.TraceSwitch
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Sub WriteLineADMIN(iCategory As String, iText As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub Write(iText As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub OpenTrace(iPrefix As String, iLevel As Global.System.Diagnostics.TraceLevel, iArg3 As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub ExceptionString(iText As String, iException As Exception, iLevel As Global.System.Diagnostics.TraceLevel)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class EscapingServices
        Public Shared Function HTMLDecode(iText As String) As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function HTMLEncode(iText As String) As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class LangConversion
        Public Shared Function Convert2to1(iIsoLang As String) As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function Convert1to2(iSapLang As String) As String
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace

' Plain stand-in for the designer's log and exception handlers (com.sap.bi.et.common.appl): writes to System.Diagnostics.Trace.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.appl
    Public Class Handlers
        Private Shared smRegistered As Boolean = False

        ''' <summary>Attaches the application's handlers: an unhandled exception is traced and shown, the program goes on.</summary>
        Public Shared Sub RegisterUnhandledExceptionsHandlers()
            If smRegistered Then Return
            AddHandler Global.System.Windows.Forms.Application.ThreadException, AddressOf OnThreadException
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf OnUnhandledException
            smRegistered = True
        End Sub
        Public Shared Sub UnRegisterUnhandledExceptionsHandlers()
            If Not smRegistered Then Return
            RemoveHandler Global.System.Windows.Forms.Application.ThreadException, AddressOf OnThreadException
            RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf OnUnhandledException
            smRegistered = False
        End Sub
        Private Shared Sub OnThreadException(ByVal sender As Object, ByVal e As Global.System.Threading.ThreadExceptionEventArgs)
            Log.Trace.Exception(e.Exception)
            Global.System.Windows.Forms.MessageBox.Show(e.Exception.Message, "Unhandled exception", Global.System.Windows.Forms.MessageBoxButtons.OK, Global.System.Windows.Forms.MessageBoxIcon.Error)
        End Sub
        Private Shared Sub OnUnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            Log.Trace.Exception(TryCast(e.ExceptionObject, Exception))
        End Sub
    End Class

    ''' <summary>The application log: every entry goes to System.Diagnostics.Trace; failures never stop the program.</summary>
    Public Class Log
        Public Shared Sub Push(iText As String)
            Global.System.Diagnostics.Trace.WriteLine(iText, "Log")
        End Sub

        Private Shared Sub WriteFail(iCategory As String, iMessage As String, iDetail As String)
            If String.IsNullOrEmpty(iDetail) Then
                Global.System.Diagnostics.Trace.WriteLine("FAIL: " & iMessage, iCategory)
            Else
                Global.System.Diagnostics.Trace.WriteLine("FAIL: " & iMessage & " (" & iDetail & ")", iCategory)
            End If
        End Sub
        Private Shared Sub WriteException(iCategory As String, iMessage As String, iException As Exception)
            Dim lText As String = "EXCEPTION: " & iMessage
            If iException IsNot Nothing Then lText &= If(String.IsNullOrEmpty(iMessage), "", " ") & iException.ToString()
            Global.System.Diagnostics.Trace.WriteLine(lText, iCategory)
        End Sub

        Public Class Debug
            Public Shared Sub Assert(iCondition As Boolean)
                If Not iCondition Then WriteFail("Debug", "assertion failed", "")
            End Sub
            Public Shared Sub Assert(iCondition As Boolean, iMessage As String)
                If Not iCondition Then WriteFail("Debug", iMessage, "")
            End Sub
            Public Shared Sub Assert(iCondition As Boolean, iMessage As String, iDetail As String)
                If Not iCondition Then WriteFail("Debug", iMessage, iDetail)
            End Sub
            Public Shared Sub Fail(iMessage As String)
                WriteFail("Debug", iMessage, "")
            End Sub
            Public Shared Sub Fail(iMessage As String, iDetail As String)
                WriteFail("Debug", iMessage, iDetail)
            End Sub
            Public Shared Sub Exception(iException As Exception)
                WriteException("Debug", "", iException)
            End Sub
            Public Shared Sub Exception(iMessage As String, iException As Exception)
                WriteException("Debug", iMessage, iException)
            End Sub
            Public Shared Sub Exception(iException As Exception, iArg2 As Object)
                WriteException("Debug", "", iException)
            End Sub
        End Class
        Public Class Trace
            Public Shared Sub Assert(iCondition As Boolean, iMessage As String)
                If Not iCondition Then WriteFail("Trace", iMessage, "")
            End Sub
            Public Shared Sub Fail(iMessage As String)
                WriteFail("Trace", iMessage, "")
            End Sub
            Public Shared Sub Fail(iMessage As String, iDetail As String)
                WriteFail("Trace", iMessage, iDetail)
            End Sub
            Public Shared Sub Exception(iException As Exception)
                WriteException("Trace", "", iException)
            End Sub
            Public Shared Sub Exception(iException As Exception, iArg2 As Object)
                WriteException("Trace", "", iException)
            End Sub
        End Class
    End Class
End Namespace

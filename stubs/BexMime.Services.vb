' Plain stand-in for the MIME repository's file object (BexMime.Services): a file the backend replacement holds under stubs/data/backend/mime.
' A file of the backend replacement's MIME repository (stubs/data/backend/mime = /sap/bw/Mime).
Imports System
Imports System.Xml
Imports System.Collections
Imports System.IO

Namespace BexMime.Services
    Public Class BExMimeFile
        Friend Const cMimeRoot As String = "/sap/bw/Mime/"
        Private ReadOnly mRelPath As String

        ''' <summary>iRelPath: the path below the repository root, with "/".</summary>
        Friend Sub New(ByVal iRelPath As String)
            mRelPath = iRelPath.Trim("/"c)
        End Sub
        Friend ReadOnly Property LocalFile As String
            Get
                Return BackendData.BackendPath("mime", mRelPath.Replace("/"c, Path.DirectorySeparatorChar))
            End Get
        End Property
        ''' <summary>Writes the file into the folder (created when missing).</summary>
        Public Sub DumpImageToFile(iDirectory As String)
            Dim lDir As String = iDirectory.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
            Directory.CreateDirectory(lDir)
            File.Copy(LocalFile, Path.Combine(lDir, Path.GetFileName(LocalFile)), True)
        End Sub
        ''' <summary>The file's full path in the MIME repository, e.g. /sap/bw/Mime/Customer/Images/logo.gif.</summary>
        Public ReadOnly Property FullMimePath As String
            Get
                Return cMimeRoot & mRelPath
            End Get
        End Property
    End Class
End Namespace

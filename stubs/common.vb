' Stand-in for the designer's shared services (com.sap.bi.et.common): command line, files and URNs, registry, images, report texts, languages, escaping, trace.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.IO

Namespace com.sap.bi.et.common
    Public Class BExEnvironment
        ''' <summary>The program's command line: "-name value", "-name=value" or "-name:value".</summary>
        Public Class Commandline
            Public Shared Function HasArg(iArg As String) As Boolean
                Return FindArg(iArg, Nothing)
            End Function
            Public Shared Function ArgValue(iArg As String, iDefault As String) As String
                Dim lValue As String = Nothing
                If FindArg(iArg, lValue) AndAlso lValue IsNot Nothing Then Return lValue
                Return iDefault
            End Function
            Private Shared Function FindArg(iArg As String, ByRef oValue As String) As Boolean
                Dim lArgs As String() = Environment.GetCommandLineArgs()
                For i As Integer = 1 To lArgs.Length - 1
                    Dim lArg As String = lArgs(i)
                    If String.Equals(lArg, iArg, StringComparison.OrdinalIgnoreCase) Then
                        If i + 1 < lArgs.Length Then oValue = lArgs(i + 1)
                        Return True
                    End If
                    If lArg.Length > iArg.Length AndAlso lArg.StartsWith(iArg, StringComparison.OrdinalIgnoreCase) _
                        AndAlso (lArg(iArg.Length) = "="c OrElse lArg(iArg.Length) = ":"c) Then
                        oValue = lArg.Substring(iArg.Length + 1)
                        Return True
                    End If
                Next
                Return False
            End Function
        End Class
    End Class

    ''' <summary>Files and folders: names relative to the program, repository URNs (prefix → local folder), temp files.</summary>
    Public Class BExFileServices
        Private Shared smURNs As Hashtable

        ''' <summary>A URN with a known prefix (BExURNs) becomes the path under its folder; a plain name is resolved as a file name.</summary>
        Public Shared Function ResolveBWURN(iURN As String) As String
            If String.IsNullOrEmpty(iURN) Then Return ""
            Dim lBest As String = Nothing
            For Each lKey As String In BExURNs.Keys
                If iURN.StartsWith(lKey, StringComparison.OrdinalIgnoreCase) AndAlso (lBest Is Nothing OrElse lKey.Length > lBest.Length) Then lBest = lKey
            Next
            If lBest IsNot Nothing Then
                Dim lRest As String = Normalize(iURN.Substring(lBest.Length)).TrimStart(Path.DirectorySeparatorChar)
                If lBest = cMimeURN Then
                    ' repository paths start at /sap/bw/mime/, the mime area's root
                    Dim lRoot As String = "sap" & Path.DirectorySeparatorChar & "bw" & Path.DirectorySeparatorChar & "mime"
                    If lRest.StartsWith(lRoot, StringComparison.OrdinalIgnoreCase) Then lRest = lRest.Substring(lRoot.Length).TrimStart(Path.DirectorySeparatorChar)
                End If
                Return Path.Combine(Normalize(CStr(BExURNs(lBest))), lRest)
            End If
            If iURN.Contains("://") Then Return iURN
            Return ResolveFilename(iURN)
        End Function
        Public Shared Function ResolveBWURNSafe(iURN As String) As String
            Try
                Return ResolveBWURN(iURN)
            Catch ex As Exception
                appl.Log.Debug.Exception("URN not resolved: " & iURN, ex)
                Return If(iURN, "")
            End Try
        End Function
        ''' <summary>An absolute name as it is; else the file (or folder) beside the program, the library or in the data folder; the name itself when none exists.</summary>
        Public Shared Function ResolveFilename(iFileName As String) As String
            If String.IsNullOrEmpty(iFileName) Then Return ""
            Dim lName As String = Normalize(iFileName)
            If Path.IsPathRooted(lName) Then Return lName
            Dim lDirs As String() = {GetEntryAssemblyDirectory(), Path.GetDirectoryName(GetType(BExFileServices).Assembly.Location), StubData.DataPath()}
            For Each lDir As String In lDirs
                If String.IsNullOrEmpty(lDir) Then Continue For
                Dim lCandidate As String = Path.Combine(lDir, lName)
                If File.Exists(lCandidate) OrElse Directory.Exists(lCandidate) Then Return lCandidate
            Next
            Return lName
        End Function
        ''' <summary>URN prefix → local folder; "bwmimerep://" is the backend's MIME area, others are added by callers.</summary>
        Public Shared ReadOnly Property BExURNs As Hashtable
            Get
                If smURNs Is Nothing Then
                    smURNs = New Hashtable
                    smURNs.Add(cMimeURN, StubData.DataPath("backend", "mime"))
                End If
                Return smURNs
            End Get
        End Property
        Private Const cMimeURN As String = "bwmimerep://"
        Public Shared Function GetEntryAssemblyDirectory() As String
            Dim lAssembly As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            Dim lDir As String
            If lAssembly IsNot Nothing Then
                lDir = Path.GetDirectoryName(lAssembly.Location)
            Else
                lDir = AppDomain.CurrentDomain.BaseDirectory
            End If
            If Not lDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then lDir &= Path.DirectorySeparatorChar
            Return lDir
        End Function
        ''' <summary>The temp folder, ending with a separator.</summary>
        Public Shared Function GetTempPathFN() As String
            Dim lDir As String = Path.GetTempPath()
            If Not lDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then lDir &= Path.DirectorySeparatorChar
            Return lDir
        End Function
        ''' <summary>A new unique file name (without extension) in the temp folder; the file is not created.</summary>
        Public Shared Function GetTempFileNameFN() As String
            Return Path.Combine(GetTempPathFN(), "wad" & Guid.NewGuid().ToString("N"))
        End Function
        ''' <summary>Copies the source folder tree into the target folder (new or newer files).</summary>
        Public Shared Sub SynchronizeDirectoriesFN(iSourceDir As String, iTargetDir As String, iFlag1 As Boolean, iFlag2 As Boolean, iArg5 As Object)
            Dim lSource As String = Normalize(iSourceDir)
            Dim lTarget As String = Normalize(iTargetDir)
            If Not Directory.Exists(lSource) Then Return
            Directory.CreateDirectory(lTarget)
            For Each lFile As String In Directory.GetFiles(lSource)
                Dim lDest As String = Path.Combine(lTarget, Path.GetFileName(lFile))
                If Not File.Exists(lDest) OrElse File.GetLastWriteTimeUtc(lFile) > File.GetLastWriteTimeUtc(lDest) Then File.Copy(lFile, lDest, True)
            Next
            For Each lDir As String In Directory.GetDirectories(lSource)
                Dim lSub As String = Path.Combine(lTarget, Path.GetFileName(lDir))
                ' the target itself may lie inside the source tree
                If (lTarget.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar).StartsWith(lDir & Path.DirectorySeparatorChar) Then Continue For
                SynchronizeDirectoriesFN(lDir, lSub, iFlag1, iFlag2, iArg5)
            Next
        End Sub
        Public Shared Sub StringToFileFN(iFileName As String, iContent As String)
            Dim lName As String = Normalize(iFileName)
            Dim lDir As String = Path.GetDirectoryName(lName)
            If Not String.IsNullOrEmpty(lDir) Then Directory.CreateDirectory(lDir)
            File.WriteAllText(lName, If(iContent, ""), New Text.UTF8Encoding(False))
        End Sub
        ''' <summary>Starts the command with the arguments, waits up to the timeout when asked; a command that
        ''' cannot start is traced, and when its argument is a file (e.g. notepad on a file) the file is shown
        ''' in a plain read-only text window instead.</summary>
        Public Shared Sub ExecuteBatchFN(iCommand As String, iArguments As String, iWait As Boolean, iTimeoutMs As Integer)
            Try
                Using lProcess As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(iCommand, If(iArguments, "")) With {.UseShellExecute = False})
                    If iWait AndAlso lProcess IsNot Nothing Then lProcess.WaitForExit(iTimeoutMs)
                End Using
            Catch ex As Exception
                appl.Log.Trace.Fail("could not run " & iCommand & " " & iArguments, ex.Message)
                If Not File.Exists(Normalize(iArguments)) Then Return
                Dim lView As New Global.System.Windows.Forms.Form With {.Text = iArguments, .Size = New Size(700, 500), .ShowInTaskbar = False}
                lView.Controls.Add(New Global.System.Windows.Forms.TextBox With {.Dock = Global.System.Windows.Forms.DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = Global.System.Windows.Forms.ScrollBars.Vertical, .Text = File.ReadAllText(Normalize(iArguments)).Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)})
                Dim lClose As New Global.System.Windows.Forms.Button With {.Text = "Close", .Dock = Global.System.Windows.Forms.DockStyle.Bottom, .DialogResult = Global.System.Windows.Forms.DialogResult.Cancel}
                AddHandler lClose.Click, Sub() lView.Close()
                lView.Controls.Add(lClose)
                lView.CancelButton = lClose
                If iWait Then lView.ShowDialog() : lView.Dispose() Else lView.Show()
            End Try
        End Sub
        ''' <summary>Backslashes as the platform's separator.</summary>
        Private Shared Function Normalize(iPath As String) As String
            If iPath Is Nothing Then Return ""
            Return iPath.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class BExGlobal
        ''' <summary>Prepares a dialog or control of the designer: nothing to adapt here but the trace.</summary>
        Public Shared Sub InitDialog(iControl As Global.System.Windows.Forms.Control, iArg2 As Object, iFlag3 As Boolean, iFlag4 As Boolean, iFlag5 As Boolean, iFlag6 As Boolean)
            Diagnostics.Trace.WriteLine("InitDialog " & If(iControl Is Nothing, "", iControl.Name), "Log")
        End Sub
    End Class

    ''' <summary>Settings under HKEY_CURRENT_USER\Software\WADWizard\&lt;section&gt;.</summary>
    Public Class BExRegistryServices
        Private Const cRoot As String = "Software\WADWizard\"
        Public Shared Function RegistryGet(iSection As String, iKey As String, iDefault As String) As String
            Try
                Using lKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(cRoot & iSection)
                    If lKey Is Nothing Then Return iDefault
                    Dim lValue As Object = lKey.GetValue(iKey)
                    If lValue Is Nothing Then Return iDefault
                    Return lValue.ToString()
                End Using
            Catch ex As Exception
                appl.Log.Debug.Exception("registry read " & iSection & "\" & iKey, ex)
                Return iDefault
            End Try
        End Function
        Public Shared Function RegistryGetBool(iSection As String, iKey As String, iDefault As Boolean) As Boolean
            Dim lValue As String = RegistryGet(iSection, iKey, Nothing)
            If lValue Is Nothing Then Return iDefault
            Select Case lValue.Trim().ToUpperInvariant()
                Case "TRUE", "1", "X", "YES" : Return True
                Case "FALSE", "0", "", "NO" : Return False
                Case Else : Return iDefault
            End Select
        End Function
        Public Shared Sub RegistrySet(iSection As String, iKey As String, iValue As String)
            Try
                Using lKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(cRoot & iSection)
                    lKey.SetValue(iKey, If(iValue, ""))
                End Using
            Catch ex As Exception
                appl.Log.Debug.Exception("registry write " & iSection & "\" & iKey, ex)
            End Try
        End Sub
    End Class

    ''' <summary>The shared 16x16 images: coloured squares by index, message icons and move arrows at their places.</summary>
    Public Class BExSharedImageList
        Private Shared smList As Global.System.Windows.Forms.ImageList
        ''' <summary>Number of images; every index src and the stand-ins use lies below.</summary>
        Friend Const cCount As Integer = 600
        ' message icons (BExSBMsg.MsgIconIndex)
        Friend Const cIconSuccess As Integer = 1
        Friend Const cIconInfo As Integer = 2
        Friend Const cIconWarning As Integer = 3
        Friend Const cIconError As Integer = 4
        ' move buttons of the command sequence: 540 on btnMvDown (the upper one, moves a command
        ' toward the start of the list) points up, 541 on btnMvUp (the lower one) points down
        Private Const cIconDown As Integer = 541
        Private Const cIconUp As Integer = 540

        Public Shared ReadOnly Property SmallImageList As Global.System.Windows.Forms.ImageList
            Get
                If smList Is Nothing Then
                    Dim lList As New Global.System.Windows.Forms.ImageList()
                    lList.ColorDepth = Global.System.Windows.Forms.ColorDepth.Depth32Bit
                    lList.ImageSize = New Size(16, 16)
                    For i As Integer = 0 To cCount - 1
                        lList.Images.Add(MakeImage(i))
                    Next
                    smList = lList
                End If
                Return smList
            End Get
        End Property
        Public Shared Function Image(iIndex As Integer) As Global.System.Drawing.Image
            If iIndex < 0 OrElse iIndex >= cCount Then Return Nothing
            Return SmallImageList.Images(iIndex)
        End Function
        Private Shared Function MakeImage(iIndex As Integer) As Bitmap
            Dim lBitmap As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(lBitmap)
                g.Clear(Color.Transparent)
                Select Case iIndex
                    Case cIconSuccess : Dot(g, Color.ForestGreen)
                    Case cIconInfo : Dot(g, Color.RoyalBlue)
                    Case cIconWarning : Dot(g, Color.Goldenrod)
                    Case cIconError : Dot(g, Color.Firebrick)
                    Case cIconDown
                        g.FillPolygon(Brushes.DimGray, New Point() {New Point(3, 5), New Point(13, 5), New Point(8, 12)})
                    Case cIconUp
                        g.FillPolygon(Brushes.DimGray, New Point() {New Point(3, 11), New Point(13, 11), New Point(8, 4)})
                    Case Else
                        ' a square in a colour of its own
                        Dim lHue As Integer = (iIndex * 47) Mod 360
                        Using lBrush As New SolidBrush(FromHue(lHue))
                            g.FillRectangle(lBrush, 2, 2, 12, 12)
                        End Using
                        g.DrawRectangle(Pens.Gray, 2, 2, 11, 11)
                End Select
            End Using
            Return lBitmap
        End Function
        Private Shared Sub Dot(g As Graphics, iColor As Color)
            Using lBrush As New SolidBrush(iColor)
                g.FillEllipse(lBrush, 2, 2, 12, 12)
            End Using
        End Sub
        Private Shared Function FromHue(iHue As Integer) As Color
            Dim lX As Integer = CInt(255 * (1 - Math.Abs((iHue / 60.0) Mod 2 - 1)))
            Dim lLow As Integer = 110
            lX = lLow + lX * (255 - lLow) \ 255
            Select Case iHue \ 60
                Case 0 : Return Color.FromArgb(255, lX, lLow)
                Case 1 : Return Color.FromArgb(lX, 255, lLow)
                Case 2 : Return Color.FromArgb(lLow, 255, lX)
                Case 3 : Return Color.FromArgb(lLow, lX, 255)
                Case 4 : Return Color.FromArgb(lX, lLow, 255)
                Case Else : Return Color.FromArgb(255, lLow, lX)
            End Select
        End Function
    End Class

    ''' <summary>Report texts of the backend: data/texts/reporttexts.xml, by program, key and current language.</summary>
    Public Class BExTextPool
        ''' <summary>The text of the report in the current language, or the default when there is none.</summary>
        Public Shared Function BWTextReport(iProgram As String, iKey As String, iDefault As String) As String
            If String.IsNullOrEmpty(iProgram) Then Return iDefault
            Dim lProgram As XmlElement = BExTexts.FindProgram(iProgram)
            If lProgram Is Nothing Then Return iDefault
            Dim lLang As String = Global.com.sap.bi.et.wad.wadconst.WADStatics.CurrentISOLang
            For Each lText As XmlElement In lProgram.SelectNodes("text")
                If String.Equals(lText.GetAttribute("key"), If(iKey, "").Trim(), StringComparison.OrdinalIgnoreCase) _
                    AndAlso String.Equals(lText.GetAttribute("lang"), lLang, StringComparison.OrdinalIgnoreCase) Then
                    Return lText.InnerText
                End If
            Next
            Return iDefault
        End Function
    End Class

    Public Class BExTexts
        ''' <summary>0: the report has texts; -1: no report of that name; -2: no report texts at all (backend not reachable).</summary>
        Public Shared Function DetermineReportStatus(iReportName As String) As Integer
            If ReportTexts() Is Nothing Then Return -2
            If FindProgram(iReportName) Is Nothing Then Return -1
            Return 0
        End Function
        Friend Shared Function FindProgram(iProgram As String) As XmlElement
            Dim lDoc As XmlDocument = ReportTexts()
            If lDoc Is Nothing OrElse String.IsNullOrEmpty(iProgram) Then Return Nothing
            For Each lProgram As XmlElement In lDoc.DocumentElement.SelectNodes("program")
                If String.Equals(lProgram.GetAttribute("name"), iProgram.Trim(), StringComparison.OrdinalIgnoreCase) Then Return lProgram
            Next
            Return Nothing
        End Function
        Private Shared Function ReportTexts() As XmlDocument
            Dim lFile As String = StubData.DataPath("texts", "reporttexts.xml")
            If Not File.Exists(lFile) Then Return Nothing
            Dim lDoc As New XmlDocument
            lDoc.Load(lFile)
            Return lDoc
        End Function
    End Class

    Public Class BExTrace
        Private Shared smPrefix As String = "WAD"
        Private Shared smTrcApp As Global.System.Diagnostics.TraceSwitch

        ''' <summary>The prefix of the running application; the designer (WAD) until OpenTrace names another.</summary>
        Public Shared ReadOnly Property APPPrefix As String
            Get
                Return smPrefix
            End Get
        End Property
        Public Shared ReadOnly Property TrcApp As Global.System.Diagnostics.TraceSwitch
            Get
                If smTrcApp Is Nothing Then smTrcApp = New Global.System.Diagnostics.TraceSwitch(smPrefix, "application trace")
                Return smTrcApp
            End Get
        End Property
        Public Shared Sub WriteLineADMIN(iCategory As String, iText As String)
            Global.System.Diagnostics.Trace.WriteLine(iText, iCategory)
        End Sub
        Public Shared Sub Write(iText As String)
            Global.System.Diagnostics.Trace.Write(iText)
        End Sub
        Public Shared Sub OpenTrace(iPrefix As String, iLevel As Global.System.Diagnostics.TraceLevel, iArg3 As String)
            smPrefix = iPrefix
            smTrcApp = New Global.System.Diagnostics.TraceSwitch(iPrefix, "application trace")
            smTrcApp.Level = iLevel
            Global.System.Diagnostics.Trace.WriteLine("trace opened: " & iPrefix & " " & iLevel.ToString())
        End Sub
        Public Shared Sub ExceptionString(iText As String, iException As Exception, iLevel As Global.System.Diagnostics.TraceLevel)
            Global.System.Diagnostics.Trace.WriteLine(iText & If(iException Is Nothing, "", " " & iException.ToString()), iLevel.ToString())
        End Sub
    End Class

    Public Class EscapingServices
        Public Shared Function HTMLDecode(iText As String) As String
            If iText Is Nothing Then Return Nothing
            Return Net.WebUtility.HtmlDecode(iText)
        End Function
        ''' <summary>Escapes &amp;, &lt;, &gt; and the double quote.</summary>
        Public Shared Function HTMLEncode(iText As String) As String
            If iText Is Nothing Then Return Nothing
            Return iText.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
        End Function
    End Class

    ''' <summary>Two-letter ISO language ↔ one-letter language key.</summary>
    Public Class LangConversion
        Private Shared ReadOnly smTable As String(,) = {
            {"EN", "E"}, {"DE", "D"}, {"FR", "F"}, {"ES", "S"}, {"IT", "I"}, {"JA", "J"}, {"NL", "N"},
            {"PT", "P"}, {"RU", "R"}, {"DA", "K"}, {"SV", "V"}, {"PL", "L"}, {"CS", "C"}, {"ZH", "1"}, {"KO", "3"}}
        Public Shared Function Convert2to1(iIsoLang As String) As String
            If iIsoLang Is Nothing Then Return ""
            Dim lLang As String = iIsoLang.Trim().ToUpperInvariant()
            For i As Integer = 0 To smTable.GetLength(0) - 1
                If smTable(i, 0) = lLang Then Return smTable(i, 1)
            Next
            Return lLang
        End Function
        Public Shared Function Convert1to2(iSapLang As String) As String
            If iSapLang Is Nothing Then Return ""
            Dim lLang As String = iSapLang.Trim().ToUpperInvariant()
            For i As Integer = 0 To smTable.GetLength(0) - 1
                If smTable(i, 1) = lLang Then Return smTable(i, 0)
            Next
            Return lLang
        End Function
    End Class
End Namespace

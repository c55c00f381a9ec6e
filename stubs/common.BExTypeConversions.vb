' Stand-in for the designer's type conversions (com.sap.bi.et.common.BExTypeConversions): colour parsing.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExTypeConversions
    Public Class ColorConversion
        ''' <summary>"#RRGGBB" (or "#RGB"), a colour name, or "r,g,b"; Color.Empty when it is none of these.</summary>
        Public Shared Function ParseColor(iColor As String) As Global.System.Drawing.Color
            If String.IsNullOrWhiteSpace(iColor) Then Return Color.Empty
            Dim lText As String = iColor.Trim()
            Try
                If lText.StartsWith("#") Then
                    Dim lHex As String = lText.Substring(1)
                    If lHex.Length = 3 Then lHex = String.Concat(lHex(0), lHex(0), lHex(1), lHex(1), lHex(2), lHex(2))
                    If lHex.Length <> 6 Then Return Color.Empty
                    Dim lValue As Integer = Convert.ToInt32(lHex, 16)
                    Return Color.FromArgb((lValue >> 16) And 255, (lValue >> 8) And 255, lValue And 255)
                End If
                If lText.Contains(",") Then
                    Dim lParts As String() = lText.Split(","c)
                    If lParts.Length <> 3 Then Return Color.Empty
                    Return Color.FromArgb(Integer.Parse(lParts(0).Trim()), Integer.Parse(lParts(1).Trim()), Integer.Parse(lParts(2).Trim()))
                End If
                Dim lNamed As Color = Color.FromName(lText)
                If lNamed.IsKnownColor Then Return lNamed
            Catch ex As Exception
                appl.Log.Debug.Exception("not a colour: " & iColor, ex)
            End Try
            Return Color.Empty
        End Function
    End Class
End Namespace

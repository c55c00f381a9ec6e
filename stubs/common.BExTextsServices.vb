' Stand-in for the global text pool and its maintenance dialog (com.sap.bi.et.common.BExTextsServices), on stubs/data/texts/textpool.xml.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.IO

Namespace com.sap.bi.et.common.BExTextsServices
    ''' <summary>The global text pool (data/texts/textpool.xml) and its maintenance dialog.</summary>
    Public Class BExdlgTextpoolMaintenance
        Private Shared smTexts As dtsBExTextPoolTexts.DTABEXTEXTPOOLDataTable

        ''' <summary>The pool's texts (KEY, LANGU two-letter, TEXT), loaded once from the data file.</summary>
        Public Shared ReadOnly Property DTABEXTexts As Global.com.sap.bi.et.common.BExTextsServices.dtsBExTextPoolTexts.DTABEXTEXTPOOLDataTable
            Get
                If smTexts Is Nothing Then
                    Dim lSet As New dtsBExTextPoolTexts()
                    Dim lTable As dtsBExTextPoolTexts.DTABEXTEXTPOOLDataTable = lSet.DTABEXTEXTPOOL
                    If File.Exists(PoolFile()) Then
                        Dim lDoc As New XmlDocument
                        lDoc.Load(PoolFile())
                        For Each lText As XmlElement In lDoc.DocumentElement.SelectNodes("text")
                            lTable.Rows.Add(lText.GetAttribute("key"), lText.GetAttribute("langu"), lText.InnerText)
                        Next
                        lTable.AcceptChanges()
                    End If
                    smTexts = lTable
                End If
                Return smTexts
            End Get
        End Property

        ''' <summary>Lets the user enter a key with its text in the current language; adds it to the pool and saves it. The key, or "" on cancel.</summary>
        Public Shared Function MaintainBExTextpool(iOwner As Global.System.Windows.Forms.Form) As String
            Dim lLang As String = Global.com.sap.bi.et.wad.wadconst.WADStatics.CurrentISOLang
            Using lForm As New Global.System.Windows.Forms.Form
                lForm.Text = "Global text (" & lLang & ")"
                lForm.FormBorderStyle = Global.System.Windows.Forms.FormBorderStyle.FixedDialog
                lForm.StartPosition = Global.System.Windows.Forms.FormStartPosition.CenterParent
                lForm.MinimizeBox = False
                lForm.MaximizeBox = False
                lForm.ClientSize = New Size(380, 150)
                Dim lblKey As New Global.System.Windows.Forms.Label With {.Text = "Key:", .Location = New Point(10, 14), .AutoSize = True}
                Dim txtKey As New Global.System.Windows.Forms.TextBox With {.Name = "txtKey", .Location = New Point(70, 10), .Width = 300}
                Dim lblText As New Global.System.Windows.Forms.Label With {.Text = "Text:", .Location = New Point(10, 44), .AutoSize = True}
                Dim txtText As New Global.System.Windows.Forms.TextBox With {.Name = "txtText", .Location = New Point(70, 40), .Width = 300, .Height = 60, .Multiline = True}
                Dim btnOK As New Global.System.Windows.Forms.Button With {.Name = "btnOK", .Text = Global.com.sap.bi.et.wad.wadconst.WADR3Text.cOK, .Location = New Point(214, 115), .Width = 75}
                Dim btnCancel As New Global.System.Windows.Forms.Button With {.Name = "btnCancel", .Text = Global.com.sap.bi.et.wad.wadconst.WADR3Text.cCANCEL, .Location = New Point(295, 115), .Width = 75, .DialogResult = Global.System.Windows.Forms.DialogResult.Cancel}
                AddHandler btnOK.Click, Sub()
                                            If txtKey.Text.Trim() = "" Then
                                                Global.System.Windows.Forms.MessageBox.Show(lForm, "Please enter a key.", lForm.Text)
                                                Return
                                            End If
                                            lForm.DialogResult = Global.System.Windows.Forms.DialogResult.OK
                                        End Sub
                ' A key already in the pool shows its text in the language, to be changed.
                AddHandler txtKey.TextChanged, Sub()
                                                   Dim lRows As Global.System.Data.DataRow() = DTABEXTexts.Select("KEY='" & txtKey.Text.Trim().Replace("'", "''") & "' AND LANGU='" & lLang & "'")
                                                   If lRows.Length > 0 Then txtText.Text = CStr(lRows(0)("TEXT"))
                                               End Sub
                lForm.Controls.AddRange(New Global.System.Windows.Forms.Control() {lblKey, txtKey, lblText, txtText, btnOK, btnCancel})
                lForm.AcceptButton = btnOK
                lForm.CancelButton = btnCancel
                If Global.com.sap.bi.et.wad.wadconst.WADDialogStarter.ShowDialog(lForm, iOwner) <> Global.System.Windows.Forms.DialogResult.OK Then Return ""
                Dim lKey As String = txtKey.Text.Trim()
                AddText(lKey, lLang, txtText.Text)
                Return lKey
            End Using
        End Function

        ''' <summary>Sets the key's text in the language (new row or changed one) and saves the pool.</summary>
        Private Shared Sub AddText(iKey As String, iLang As String, iText As String)
            Dim lTable As dtsBExTextPoolTexts.DTABEXTEXTPOOLDataTable = DTABEXTexts
            Dim lRow As Global.System.Data.DataRow = Nothing
            For Each lCandidate As Global.System.Data.DataRow In lTable.Rows
                If CStr(lCandidate("KEY")) = iKey AndAlso CStr(lCandidate("LANGU")) = iLang Then lRow = lCandidate
            Next
            If lRow Is Nothing Then
                lTable.Rows.Add(iKey, iLang, iText)
            Else
                lRow("TEXT") = iText
            End If
            lTable.AcceptChanges()
            Dim lDoc As New XmlDocument
            lDoc.AppendChild(lDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            Dim lRoot As XmlElement = lDoc.CreateElement("textpool")
            lDoc.AppendChild(lRoot)
            For Each lEntry As Global.System.Data.DataRow In lTable.Rows
                Dim lText As XmlElement = lDoc.CreateElement("text")
                lText.SetAttribute("key", CStr(lEntry("KEY")))
                lText.SetAttribute("langu", CStr(lEntry("LANGU")))
                lText.InnerText = CStr(lEntry("TEXT"))
                lRoot.AppendChild(lText)
            Next
            Directory.CreateDirectory(Path.GetDirectoryName(PoolFile()))
            lDoc.Save(PoolFile())
        End Sub
        Private Shared Function PoolFile() As String
            Return StubData.DataPath("texts", "textpool.xml")
        End Function
    End Class

    ''' <summary>Typed DataSet of the global text pool: table DTABEXTEXTPOOL (KEY, LANGU, TEXT).</summary>
    Public Class dtsBExTextPoolTexts
        Inherits Global.System.Data.DataSet
        Private ReadOnly mTable As DTABEXTEXTPOOLDataTable

        Public Sub New()
            DataSetName = "dtsBExTextPoolTexts"
            mTable = New DTABEXTEXTPOOLDataTable()
            Tables.Add(mTable)
        End Sub
        Friend ReadOnly Property DTABEXTEXTPOOL As DTABEXTEXTPOOLDataTable
            Get
                Return mTable
            End Get
        End Property

        Public Class DTABEXTEXTPOOLDataTable
            Inherits Global.System.Data.DataTable
            Public Sub New()
                MyBase.New("DTABEXTEXTPOOL")
                Columns.Add("KEY", GetType(String))
                Columns.Add("LANGU", GetType(String))
                Columns.Add("TEXT", GetType(String))
            End Sub
            Protected Overrides Function NewRowFromBuilder(builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
                Return New DTABEXTEXTPOOLRow(builder)
            End Function
            Protected Overrides Function GetRowType() As Type
                Return GetType(DTABEXTEXTPOOLRow)
            End Function
            Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
                Return New DTABEXTEXTPOOLDataTable()
            End Function
        End Class
        Public Class DTABEXTEXTPOOLRow
            Inherits Global.System.Data.DataRow
            Friend Sub New(rb As Global.System.Data.DataRowBuilder)
                MyBase.New(rb)
            End Sub
            Public ReadOnly Property TEXT As String
                Get
                    If IsNull("TEXT") Then Return ""
                    Return CStr(Me("TEXT"))
                End Get
            End Property
        End Class
    End Class
End Namespace

Imports com.sap.bi.et.wad.wiz

''' <summary>J12.</summary>
Public Class BuildJobsTests
    <Fact>
    Public Sub J12_DataProviderChoiceOpensWithItsTypes()
        Dim lTexts As New List(Of String)
        Dim lResult = New DialogScript().On(Of WADdlgPatternDPChoice)(
            Sub(f)
                lTexts.AddRange(WADExample.MainForm.Descendants(f).OfType(Of RadioButton).Select(Function(r) r.Name))
                f.Close()
            End Sub).Run(Function() New WADdlgPatternDPChoice().ShowDialog())
        Assert.Equal(DialogResult.Cancel, lResult)
        Assert.Equal({"rbtInfoProvider", "rbtQuery", "rbtQueryView"}, lTexts.OrderBy(Function(s) s).ToArray())
    End Sub
End Class

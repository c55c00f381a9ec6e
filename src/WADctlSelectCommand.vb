' Command-selection variant of WADctlSelectObject; its constructor only calls the base
' constructor.
Imports com.sap.bi.et.common.BExControls.BExBCTwoColumn
Imports com.sap.bi.et.common.BExControls.BExBCTwoColumnDD

Imports com.sap.bi.et.common.appl

Friend Class WADctlSelectCommand
    Inherits WADctlSelectObject


    Sub New()
        MyBase.New()
    End Sub

End Class

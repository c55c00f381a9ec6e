' Stand-in for the button appearance enum of the Syncfusion Windows Forms controls (Syncfusion.Windows.Forms) the designer's button wrapper uses (only the values the designer files set).
Imports System
Imports System.Xml
Imports System.Collections

Namespace Syncfusion.Windows.Forms
    Public Enum ButtonAppearance
        Classic
        Standard
        Office2003
    End Enum
End Namespace

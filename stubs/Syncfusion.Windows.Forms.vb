' Stand-in for Syncfusion.Windows.Forms (outside code that is not part of this project).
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

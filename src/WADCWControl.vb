Partial Public Class WADCWControl
    Inherits WADCWControlBase

End Class

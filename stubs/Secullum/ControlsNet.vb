' Stand-in for the maker's control library Secullum.ControlsNet: each control is the plain
' WinForms control it extends.
Imports System.Windows.Forms

Namespace Secullum.ControlsNet

    Public Class secBOTAO
        Inherits Button
    End Class

    Public Class secFLATBOTAO
        Inherits Button
    End Class

    Public Class secPANEL
        Inherits Panel
    End Class

    Public Class secTEXT
        Inherits TextBox
    End Class

    Public Class secCOMBOBOX
        Inherits ComboBox
    End Class

End Namespace

' Stand-in for the InputModeEditor and InputMode of Microsoft.WindowsCE.Forms, a part of the
' .NET Compact Framework on the Windows Mobile device that no package registry serves.
' On the device SetInputMode only switches the soft input panel to numbers. A desktop has a real
' keyboard and no soft input panel, so here the call changes nothing.
Imports System.Windows.Forms

Namespace Microsoft.WindowsCE.Forms
    Public Enum InputMode
        Numeric
    End Enum

    Public Class InputModeEditor
        Public Shared Sub SetInputMode(ByVal control As Control, ByVal mode As InputMode)
        End Sub
    End Class
End Namespace

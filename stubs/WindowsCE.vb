' Stand-in for Microsoft.WindowsCE.Forms.InputPanel (the device's soft keyboard): plain.
' Desktop has no soft keyboard, so Enabled is only remembered.

Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Public Property Enabled As Boolean

    End Class

End Namespace

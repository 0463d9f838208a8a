''' <summary>
''' Holds the fill direction choice; frmUpdate sets both of its buttons to TopToBottom.
''' </summary>
Public NotInheritable Class GradientFill

    Public Enum FillDirection As Integer
        LeftToRight = 0
        TopToBottom = 1
    End Enum

End Class

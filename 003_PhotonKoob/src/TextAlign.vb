''' <summary>
''' Numbered from 1, so a default zero value matches no alignment.
''' </summary>
Public Enum TextAlign As Integer
    Left = 1
    Right = 2
    Center = 3
    Justify = 4
End Enum

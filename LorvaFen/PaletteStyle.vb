''' <summary>
''' Palette layout choices, each with an explicit integer value.
''' </summary>
Public Enum PaletteStyle As Integer
    Patch16 = 0
    Patch4 = 1
    Slim = 2
    CustomMxN = 3
    Huge = 4
End Enum

''' <summary>
''' Names the LED colors, with Black as the first value.
''' </summary>
Public Enum LedColors
    Black
    Red
    Green
End Enum

''' <summary>
''' Two LED states, written [On] because On is a reserved word.
''' </summary>
Public Enum LedStates
    Off
    [On]
End Enum

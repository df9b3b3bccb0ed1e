''' <summary>
''' Strip chart time windows, numbered as DisplayKind.DisplayRange; s00600 is 600 seconds.
''' </summary>
Public Enum DisplayRanges
    s00600 = 1
End Enum

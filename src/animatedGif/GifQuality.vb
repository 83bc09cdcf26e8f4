' Names three quality levels with the integer values 1, 50 and 100.
Namespace animatedGif
Public Enum GifQuality
    High = 1
    middle = 50
    Low = 100
End Enum
End Namespace

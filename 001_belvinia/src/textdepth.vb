Namespace belvinia
''' <summary>
''' The pattern types that the dictionary editor's button steps through, as DicFunctions.WrdType
''' reads them and WrdT writes them: a plain word (3), "wrd*" (1), "*wrd" (2) and "*wrd*" (0).
''' </summary>
Friend Enum textdepth
    shiftUpLower = 3
    shiftUpFirstWord = 1
    shiftUpEachWord = 2
    shiftDownAll = 0
End Enum
End Namespace

Namespace belvinia
''' <summary>
''' Where the dictionary editor shows its filter bar (DicEd.FilterAlign, the Tag of the menu items).
''' Any other value puts it at the bottom.
''' </summary>
Friend Enum FilterAlignment
    Top = 0
End Enum
End Namespace

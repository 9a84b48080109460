' Creates the editor rows for every style of a preset and provides a keyed collection that indexes
' items by a key they expose themselves.
Imports belvinia.kbTextToSpeech
Namespace belvinia
Partial Friend Class StyleUI

    ''' <summary>
    ''' Builds one StyleControls per preset style in a fixed order, all sharing the tooltip and
    ''' context menu. The Block row uses a pause step of 250 ms and every other row 50 ms. The
    ''' collection is keyed by style, so if two preset members referred to the same style object,
    ''' Add would throw.
    ''' </summary>
    Friend Shared Function GetStyleControls(StylePreset As SpeechStylePreset,
                                            tt As ToolTip,
                                            cont As ContextMenuStrip) As KeyedCollection(Of SpeechStyle, StyleControls)
        Dim ctls As New KeyedCollection(Of SpeechStyle, StyleControls)
        With StylePreset
            ctls.Add(New StyleControls(.Block, StylePreset, tt, cont, 250))
            ctls.Add(New StyleControls(.Dialog, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Narration, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Direct, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.DirectAlt, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Author, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Emphasis, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Strong, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Underline, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Strike, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Foreign, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Note, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Brackets, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.SBrackets, StylePreset, tt, cont, 50))
            ctls.Add(New StyleControls(.Quote, StylePreset, tt, cont, 50))

            ctls.Add(New StyleControls(.Img, StylePreset, tt, cont, 50))

            ctls.Add(New StyleControls(.Url, StylePreset, tt, cont, 50))
        End With

        Return ctls
    End Function

    ''' <summary>
    ''' KeyedCollection asks GetKeyForItem for the key of each item it stores, and this forwards to
    ''' the item's own Key property.
    ''' </summary>
    Friend Class KeyedCollection(Of Tkey, T As iKeyedItem(Of Tkey))
        Inherits System.Collections.ObjectModel.KeyedCollection(Of Tkey, T)

        Protected Overrides Function GetKeyForItem(ByVal item As T) As Tkey
            Return item.Key
        End Function
    End Class

    ''' <summary>
    ''' Any type used in the KeyedCollection above must expose its key this way.
    ''' </summary>
    Friend Interface iKeyedItem(Of T)
        ReadOnly Property Key As T
    End Interface

End Class
End Namespace

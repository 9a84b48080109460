' Defines the plug-in contract and the two base classes for processors. DraftProcessorBase is for
' processors that add tokens to a Draft, and it tracks their processing flags and enabled state.
' StringProcessorBase is for processors that rewrite a plain string. Both provide empty Initialize
' hooks that subclasses may override.
Imports belvinia.kbTextToSpeech

Namespace belvinia.TextProcessing.Plugins

    ''' <summary>
    ''' What PluginLoader takes from a plug-in DLL; the processor interfaces build on it.
    ''' </summary>
    Public Interface iPlugin
        ReadOnly Property Enabled As Boolean
    End Interface

    Public MustInherit Class DraftProcessorBase
        Implements iDraftProcessor

        ''' <summary>
        ''' Starts as Multiline without External; only the setter adds External, so a subclass that
        ''' never sets flags, such as Paragraphs, keeps plain Multiline.
        ''' </summary>
        Private _ProcessingFlags As ProcessingFlags = Plugins.ProcessingFlags.Multiline
        Private _Enabled As Boolean = True

        Public MustOverride Sub Process(ByVal Draft As Draft) Implements iDraftProcessor.Process

        Public Property ProcessingFlags As ProcessingFlags Implements iDraftProcessor.ProcessingFlags
            Protected Set(value As ProcessingFlags)
                ' The setter always ORs in External, so a subclass that sets SingleLine reads back
                ' SingleLine Or External.
                If value.HasFlag(Plugins.ProcessingFlags.External) Then
                    _ProcessingFlags = value
                Else
                    _ProcessingFlags = value Or Plugins.ProcessingFlags.External
                End If
            End Set
            Get
                Return _ProcessingFlags
            End Get
        End Property

        ''' <summary>
        ''' Defaults to True, and only code in this assembly can change it.
        ''' </summary>
        Public Property Enabled As Boolean Implements iPlugin.Enabled
            Get
                Return _Enabled
            End Get
            Friend Set(value As Boolean)
                _Enabled = value
            End Set
        End Property

        Public Overridable Sub Initialize() Implements iDraftProcessor.Initialize
        End Sub

    End Class

    Public MustInherit Class StringProcessorBase
        Implements iStringProcessor

        Public MustOverride Function Process(ByVal Text As String) As String Implements iStringProcessor.Process

        ''' <summary>
        ''' An auto-property, so it starts False, unlike DraftProcessorBase, and it can be set
        ''' publicly.
        ''' </summary>
        Public Property Enabled As Boolean Implements iStringProcessor.Enabled, iPlugin.Enabled

        Public Overridable Sub Initialize() Implements iStringProcessor.Initialize
        End Sub
    End Class

End Namespace

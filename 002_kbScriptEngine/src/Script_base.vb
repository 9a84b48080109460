''' <summary>
''' Holds the identity and UI shared by all scripts: Flags default to Import, Name falls back to the
''' runtime class name, and UI lazily builds a ScriptUI for the script, rebuilding it when the
''' current one reports IzDed.
''' </summary>
Public MustInherit Class Script_base
    Private _Flags As ScriptFlags = ScriptFlags.Import
    Private _Name As String = String.Empty
    Private _Description As String = String.Empty

    Public Property Flags As ScriptFlags
        Get
            Return _Flags
        End Get
        Protected Set(ByVal value As ScriptFlags)
            _Flags = value
        End Set
    End Property

    Public Property Name As String
        Get
            ' Caches the type name on first read, so a subclass without a set Name shows its class
            ' name in ToString.
            If String.IsNullOrEmpty(_Name) Then
                _Name = Me.GetType().Name
            End If
            Return _Name
        End Get
        Protected Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return _Description
        End Get
        Protected Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Me.Name
    End Function

    Protected _ui As ScriptUI_Base

    Public Overridable ReadOnly Property UI As ScriptUI_Base
        Get
            If _ui Is Nothing OrElse _
               _ui.IzDed = True Then
                _ui = New ScriptUI(Me)
            End If
            Return _ui
        End Get
    End Property
End Class

''' <summary>
''' The languages a script source can be written in. VisualBasic and CSharp are the names the
''' program uses for the same two languages.
''' </summary>
Public Enum ScriptLanguage
    VB = 0
    CS = 1
    VisualBasic = VB
    CSharp = CS
End Enum

<Flags()> _
Public Enum ScriptFlags
    None = 0
    Import = 1
    ReplaceText = 2
    CorrectText = 4
End Enum

Public Enum ScriptSettingControlType
    [Default] = 0
    TextBox
    CheckBox
    ComboBox
    DropDown
End Enum

' Describes one editable script setting and builds the WinForms control that edits it. Placed on a
' property, the attribute carries a display name, description and optional list of allowed values;
' CreateControl picks and builds a control from the property's type and current value, and
' SetControlValue and ReadControlValue then move values through the control field. That field is
' not set by CreateControl, so the caller must store the returned control there before the value
' methods do anything.
Imports System.Windows.Forms

<AttributeUsage(AttributeTargets.Property)> _
Public Class ScriptSetting
    Inherits Attribute

    Public Property Name As String
    Public Property Description As String
    Public Property ValueList As String()
    Public Property ControlType As ScriptSettingControlType = ScriptSettingControlType.Default

    ''' <summary>
    ''' Does nothing until control is assigned; CBool and CStr throw when v cannot be converted.
    ''' </summary>
    Public Sub SetControlValue(ByVal v As Object)
        If control Is Nothing Then Return

        Select Case Me.ControlType
            Case ScriptSettingControlType.CheckBox : DirectCast(control, CheckBox).Checked = CBool(v)
            Case ScriptSettingControlType.TextBox : DirectCast(control, TextBox).Text = CStr(v)
            Case ScriptSettingControlType.ComboBox, _
                 ScriptSettingControlType.DropDown : DirectCast(control, ComboBox).Text = CStr(v)
        End Select
    End Sub

    ''' <summary>
    ''' Returns a Boolean for check boxes and the raw text otherwise; that text can be turned back
    ''' into the property's type with TryConvertFrom.
    ''' </summary>
    Public Function ReadControlValue() As Object
        If control Is Nothing Then Return Nothing

        Select Case Me.ControlType
            Case ScriptSettingControlType.CheckBox : Return DirectCast(control, CheckBox).Checked
            Case ScriptSettingControlType.TextBox : Return DirectCast(control, TextBox).Text
            Case ScriptSettingControlType.ComboBox, _
                 ScriptSettingControlType.DropDown : Return DirectCast(control, ComboBox).Text
            Case Else : Return Nothing
        End Select
    End Function

    Public control As Windows.Forms.Control
    Public Function CreateControl(ByVal vType As Type, ByVal value As Object) As Control
        ' The choice made here is written into ControlType, so later calls and the value methods
        ' use it: a Boolean gets a CheckBox, a non-empty ValueList gets an editable ComboBox,
        ' anything else a TextBox.
        If Me.ControlType = ScriptSettingControlType.Default Then
            If vType Is GetType(Boolean) Then
                Me.ControlType = ScriptSettingControlType.CheckBox
            ElseIf Me.ValueList IsNot Nothing AndAlso _
                   Me.ValueList.Length > 0 Then
                Me.ControlType = ScriptSettingControlType.ComboBox
            Else
                Me.ControlType = ScriptSettingControlType.TextBox
            End If
        End If

        Select Case Me.ControlType
            Case ScriptSettingControlType.CheckBox
                Dim cb As New CheckBox
                cb.Text = " "
                cb.Checked = CBool(value)
                cb.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                cb.Margin = New Padding(3)
                cb.CheckAlign = Drawing.ContentAlignment.MiddleLeft
                Return cb

            Case ScriptSettingControlType.TextBox
                Dim s_textbox As String = String.Empty
                ' When the type's converter cannot be used, the Case falls through to Return
                ' Nothing and no control is created.
                If TryConvertTo(value, vType, s_textbox) Then
                    Dim tb As New TextBox
                    tb.Text = s_textbox
                    tb.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                    tb.Margin = New Padding(3)
                    Return tb
                End If

            Case ScriptSettingControlType.ComboBox
                Dim s_combobox As String = String.Empty
                If TryConvertTo(value, vType, s_combobox) Then
                    Dim cmb As New ComboBox
                    cmb.Text = s_combobox
                    cmb.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                    cmb.Margin = New Padding(3)
                    cmb.Items.AddRange(Me.ValueList)
                    Return cmb
                End If

            Case ScriptSettingControlType.DropDown
                Dim s_dropdown As String = String.Empty
                If TryConvertTo(value, vType, s_dropdown) Then
                    Dim cmb As New ComboBox
                    ' DropDownList only accepts listed items, so the items are added before Text
                    ' is set; assigning Text selects the matching item, and a value not in
                    ' ValueList leaves nothing selected.
                    cmb.DropDownStyle = ComboBoxStyle.DropDownList
                    cmb.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                    cmb.Margin = New Padding(3)
                    Dim combo As ComboBox = cmb
                    combo.Items.AddRange(Me.ValueList)
                    combo.Text = s_dropdown
                    Return combo
                End If
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Formats o with the invariant culture, so 1.5 becomes "1.5" regardless of the user's locale;
    ''' False means the type's converter was rejected and s is left unchanged.
    ''' </summary>
    Private Shared Function TryConvertTo(ByVal o As Object, ByVal t As Type, ByRef s As String) As Boolean
        Dim tc As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(t)
        If tc Is Nothing Then Return False 'на входе подозрительный тип для преобразования - отменяем
        If tc.CanConvertFrom(GetType(String)) = False Then Return False 'тип не поддерживает преобразование в строку - имена вряд ли смогут помочь - отменяем
        s = tc.ConvertToInvariantString(o)
        Return True
    End Function

    ''' <summary>
    ''' Parses s with the invariant culture; for Integer, "42" gives 42 while "abc" fails IsValid
    ''' and returns False without throwing.
    ''' </summary>
    Friend Shared Function TryConvertFrom(ByVal s As String, ByVal t As Type, ByRef o As Object) As Boolean
        Dim tc As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(t)
        If tc Is Nothing Then Return False 'на входе подозрительный тип для преобразования - отменяем
        If tc.CanConvertFrom(GetType(String)) = False Then Return False 'тип не поддерживает преобразование в строку - отменяем
        If tc.IsValid(s) = False Then Return False 'требуемое значение нельзя преобразовать в нужный тип
        o = tc.ConvertFromInvariantString(s)
        Return True
    End Function
End Class

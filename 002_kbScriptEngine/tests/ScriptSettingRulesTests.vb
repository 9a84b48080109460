''' <summary>
''' Which control a setting gets, and how its value goes in and out of that control.
''' </summary>
Public Class ScriptSettingRulesTests

    ''' <summary>
    ''' The created control is kept in st.control before the value round trip below, so the same
    ''' TextBox both shows "abc" and takes "xyz".
    ''' </summary>
    <Fact>
    Public Sub TextBoxTypeMakesTextBoxForString()
        Dim st As New ScriptSetting With {.ControlType = ScriptSettingControlType.TextBox}
        st.control = st.CreateControl(GetType(String), "abc")
        Assert.Equal("abc", Assert.IsType(Of TextBox)(st.control).Text)
        st.SetControlValue("xyz")
        Assert.Equal("xyz", st.ReadControlValue())
    End Sub

    <Fact>
    Public Sub CheckBoxTypeMakesCheckBoxForBoolean()
        ' Same round trip for a CheckBox: True goes in as Checked, and after setting False the
        ' read value is the Boolean False.
        Dim st As New ScriptSetting With {.ControlType = ScriptSettingControlType.CheckBox}
        st.control = st.CreateControl(GetType(Boolean), True)
        Assert.True(Assert.IsType(Of CheckBox)(st.control).Checked)
        st.SetControlValue(False)
        Assert.Equal(False, st.ReadControlValue())
    End Sub

    ''' <summary>
    ''' ControlType is left unset here. A Boolean gets a CheckBox with or without a value list, a
    ''' Double without a list gets a TextBox, and a String with a list gets a ComboBox.
    ''' </summary>
    <Theory>
    <InlineData(GetType(Boolean), True, False, ScriptSettingControlType.CheckBox)>
    <InlineData(GetType(Boolean), True, True, ScriptSettingControlType.CheckBox)>
    <InlineData(GetType(Double), 2.5, False, ScriptSettingControlType.TextBox)>
    <InlineData(GetType(String), "a", True, ScriptSettingControlType.ComboBox)>
    Public Sub DefaultTypeResolvesByValueType(ByVal t As Type, ByVal value As Object, ByVal withList As Boolean, ByVal expected As ScriptSettingControlType)
        Dim st As New ScriptSetting
        If withList Then st.ValueList = {"a", "b"}
        ' The returned control is ignored; only the ControlType that CreateControl picks is
        ' checked.
        st.CreateControl(t, value)
        Assert.Equal(expected, st.ControlType)
    End Sub

    <Fact>
    Public Sub NumberTextIsInvariant()
        Dim st As New ScriptSetting
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' ru-RU writes the decimal separator as a comma, so text formatted by the current culture
        ' would read "1,5" instead of "1.5".
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ru-RU")
        Try
            Assert.Equal("1.5", st.CreateControl(GetType(Double), 1.5).Text)
        Finally
            ' The culture is put back in Finally so a failed assert doesn't leave other tests on
            ' this thread running in ru-RU.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub DropDownKeepsOnlyListedValues()
        ' With DropDown the ComboBox uses DropDownList style, so only the listed values can be
        ' picked and none can be typed in.
        Dim st As New ScriptSetting With {.ControlType = ScriptSettingControlType.DropDown, .ValueList = {"one", "two"}}
        Dim cmb As ComboBox = Assert.IsType(Of ComboBox)(st.CreateControl(GetType(String), "two"))
        Assert.Equal(ComboBoxStyle.DropDownList, cmb.DropDownStyle)
        Assert.Equal("two", cmb.Text)
    End Sub
End Class

''' <summary>
''' Shows a label and an editing control for each property of a script that carries
''' ScriptSetting, and writes the edited values back to the script's properties.
''' </summary>
Public Class ScriptUI
    Inherits ScriptUI_Base

    Private ReadOnly script As Script_base

    Public Sub New(ByVal s As Script_base)
        script = s
        Dim table As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True}
        table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For Each p As Reflection.PropertyInfo In s.GetType().GetProperties()
            ' The attribute instances are kept by the handlers below: each holds its control.
            For Each setting As ScriptSetting In p.GetCustomAttributes(GetType(ScriptSetting), True)
                setting.control = setting.CreateControl(p.PropertyType, p.GetValue(s, Nothing))
                If setting.control Is Nothing Then Continue For
                Dim label As New Label With {.Text = If(String.IsNullOrEmpty(setting.Name), p.Name, setting.Name), .AutoSize = True, .Anchor = AnchorStyles.Left}
                table.Controls.Add(label)
                table.Controls.Add(setting.control)
                AddHandler setting.control.TextChanged, Sub() WriteBack(p, setting)
                If TypeOf setting.control Is CheckBox Then AddHandler DirectCast(setting.control, CheckBox).CheckedChanged, Sub() WriteBack(p, setting)
            Next
        Next
        Me.Controls.Add(table)
    End Sub

    ''' <summary>
    ''' Text that does not convert to the property's type leaves the property as it was.
    ''' </summary>
    Private Sub WriteBack(ByVal p As Reflection.PropertyInfo, ByVal setting As ScriptSetting)
        Dim v As Object = setting.ReadControlValue()
        If TypeOf v Is String AndAlso Not ScriptSetting.TryConvertFrom(CStr(v), p.PropertyType, v) Then Return
        p.SetValue(script, v, Nothing)
    End Sub
End Class

''' <summary>
''' The settings panel of a script and the homograph script, whose word list is such a setting.
''' </summary>
Public Class ScriptSettingsTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "kbScriptEngine.Tests." & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    Public Class SampleScript
        Inherits Script

        <ScriptSetting(Name:="Pause, ms")>
        Public Property Pause As Integer = 250

        <ScriptSetting(Name:="Spell digits")>
        Public Property SpellDigits As Boolean

        <ScriptSetting(Name:="Quote", ValueList:={"«»", """"""})>
        Public Property Quote As String = "«»"

        Public Property NotASetting As String = "hidden"
    End Class

    Private Shared Function Flatten(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Flatten(x)))
    End Function

    <Fact>
    Public Sub SettingsPanelShowsAndWritesBackProperties()
        Dim s As New SampleScript
        Dim all As List(Of Control) = Flatten(s.UI).ToList()
        Assert.Equal({"Pause, ms", "Spell digits", "Quote"}, all.OfType(Of Label)().Select(Function(l) l.Text).ToArray())
        Dim tb As TextBox = Assert.Single(all.OfType(Of TextBox)())
        Dim cb As CheckBox = Assert.Single(all.OfType(Of CheckBox)())
        Dim cmb As ComboBox = Assert.Single(all.OfType(Of ComboBox)())
        Assert.Equal("250", tb.Text)
        Assert.False(cb.Checked)
        Assert.Equal("«»", cmb.Text)

        tb.Text = "1500"
        cb.Checked = True
        cmb.Text = """"""
        Assert.Equal(1500, s.Pause)
        Assert.True(s.SpellDigits)
        Assert.Equal("""""", s.Quote)

        ' Text that is no Integer leaves the property as it was.
        tb.Text = "abc"
        Assert.Equal(1500, s.Pause)
    End Sub

    <Fact>
    Public Sub HomographShowsEachWordOfItsListInText()
        Dim list As String = Path.Combine(dir, "homograph.txt")
        File.WriteAllLines(list, {"замок", "", "атлас"})
        Dim script As New homograph
        ' The word list is pointed at through the script's own settings panel.
        Dim tb As TextBox = Assert.Single(Flatten(script.UI).OfType(Of TextBox)())
        Assert.Equal("d:\Soft\MP3book2005\DIC\homograph.txt", tb.Text)
        tb.Text = list

        ' Each match shows a message box; a timer inside its modal loop notes the word and closes it.
        Dim shown As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   ' Mono's message box form keeps its text in a field of its own.
                                   shown.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Dim text As String = "Старый замок и атлас мира; замок на двери, мука."
        Dim result As String
        Try
            result = script.ProcessText(text, Nothing)
        Finally
            t.Dispose()
        End Try
        Assert.Equal(text, result)
        Assert.Equal({"замок", "атлас", "замок"}, shown.ToArray())
    End Sub
End Class

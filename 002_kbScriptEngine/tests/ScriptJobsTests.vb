Imports System.CodeDom.Compiler

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of the script engine: load a script from a file, run it, show its settings.
''' </summary>
Public Class ScriptJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Every test gets its own folder under the temp path, named with a fresh GUID, because xUnit
    ''' builds a new instance of the class for each test.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "kbScriptEngine.Tests." & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    ''' <summary>
    ''' Runs after each test and deletes the folder recursively, with the sources written into it
    ''' and the compiled lower.dll.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Gives back the full path, which the tests pass to LoadScript. The name's extension, .vb or
    ''' .cs, matches the language of the source text.
    ''' </summary>
    Private Function WriteFile(ByVal name As String, ByVal text As String) As String
        Dim f As String = Path.Combine(dir, name)
        File.WriteAllText(f, text)
        Return f
    End Function

    <Fact>
    Public Sub VbScriptFromFileRuns()
        Dim f As String = WriteFile("upper.vb",
            "Public Class Upper" & vbLf &
            "    Inherits kbScriptEngine.Script" & vbLf &
            "    Public Overrides Function ProcessText(ByVal InputString As String, ByVal Progress As kbScriptEngine.ProgressStatus) As String" & vbLf &
            "        Return InputString.ToUpper()" & vbLf &
            "    End Function" & vbLf &
            "End Class" & vbLf)
        ' err stays Nothing when the source compiles. When it fails, err is filled, as the
        ' broken-script test shows.
        Dim err As CompilerErrorCollection = Nothing
        ' The result is taken into a list once, so that Single and scripts(0) see the same script
        ' object.
        Dim scripts As List(Of Script) = ScriptCompiler.LoadScript(f, err).ToList()
        Assert.Null(err)
        Assert.Equal("Upper", Assert.Single(scripts).Name)
        ' ToUpper turns the Cyrillic letters to capitals as well as the Latin ones.
        Assert.Equal("ПРИВЕТ, WORLD", scripts(0).ProcessText("привет, world", New ProgressStatus(1)))
    End Sub

    <Fact>
    Public Sub CsScriptWithAWarningRunsFromAnyCurrentFolder()
        ' The unused variable gives a compiler warning, which does not stop the script loading.
        Dim f As String = WriteFile("reverse.cs",
            "public class Reverse : kbScriptEngine.Script {" & vbLf &
            "    public override string ProcessText(string s, kbScriptEngine.ProgressStatus p) {" & vbLf &
            "        int unused;" & vbLf &
            "        char[] c = s.ToCharArray(); System.Array.Reverse(c); return new string(c); } }" & vbLf)
        ' The engine is found where it was loaded from, not in the current folder.
        Dim cwd As String = Environment.CurrentDirectory
        ' The folder holds only the source file, so anything looked up relative to the current
        ' folder would not be found there.
        Environment.CurrentDirectory = dir
        Try
            Dim err As CompilerErrorCollection = Nothing
            Dim script As Script = Assert.Single(ScriptCompiler.LoadScript(f, err))
            Assert.Null(err)
            Assert.Equal("cba", script.ProcessText("abc", Nothing))
        Finally
            ' Restoring the folder in Finally keeps later tests from running in a folder that
            ' Dispose deletes.
            Environment.CurrentDirectory = cwd
        End Try
    End Sub

    <Fact>
    Public Sub CompiledScriptFromDllRuns()
        ' The DLL is compiled against the engine's assembly by its location, so that
        ' kbScriptEngine.Script resolves as its base class.
        Dim dll As String = Path.Combine(dir, "lower.dll")
        Dim par As New CompilerParameters With {.OutputAssembly = dll}
        par.ReferencedAssemblies.Add(GetType(Script).Assembly.Location)
        Dim res As CompilerResults = New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(par,
            "public class Lower : kbScriptEngine.Script {" &
            " public override string ProcessText(string s, kbScriptEngine.ProgressStatus p) { return s.ToLower(); } }")
        Assert.False(res.Errors.HasErrors)
        ' This overload takes no error collection: a built assembly is loaded, not compiled.
        Dim script As Script = Assert.Single(ScriptCompiler.LoadScript(dll))
        Assert.Equal("Lower", script.Name)
        Assert.Equal("abc", script.ProcessText("ABC", Nothing))
    End Sub

    <Fact>
    Public Sub CompileErrorsComeBackAndNoScript()
        Dim f As String = WriteFile("broken.vb",
            "Public Class Broken" & vbLf &
            "    Inherits kbScriptEngine.Script" & vbLf &
            "    Public Overrides Function ProcessText(ByVal InputString As String, ByVal Progress As kbScriptEngine.ProgressStatus) As String" & vbLf &
            "        Return NoSuchThing(InputString)" & vbLf &
            "    End Function" & vbLf &
            "End Class" & vbLf)
        Dim err As CompilerErrorCollection = Nothing
        Assert.Empty(ScriptCompiler.LoadScript(f, err))
        Dim e As CompilerError = Assert.Single(err.Cast(Of CompilerError)().Where(Function(x) Not x.IsWarning))
        Assert.Equal(4, e.Line)
        Assert.Contains("NoSuchThing", e.ErrorText)
    End Sub
End Class

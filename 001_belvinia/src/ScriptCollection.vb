' Lazily builds one shared list of compiled scripts from the application's Scripts folder. Visual
' Basic and C# files are compiled as two separate batches, and each batch's compile errors are
' shown in one dialog.
Imports System.IO
Imports kbScriptEngine

Namespace belvinia
Friend Class ScriptCollection
    Private Shared _Scripts As List(Of kbScriptEngine.Script)
    Friend Shared ReadOnly Property Scripts() As List(Of kbScriptEngine.Script)
        Get
            ' The field is assigned before LoadScripts runs, so LoadScripts' own reads of Scripts
            ' find a list and do not recurse.
            If _Scripts Is Nothing Then
                _Scripts = New List(Of kbScriptEngine.Script)
                LoadScripts()
            End If
            Return _Scripts
        End Get
    End Property

    Private Shared ReadOnly Property ScriptsFolder As String
        Get
            Return appPath("Scripts")
        End Get
    End Property

    Friend Shared Sub LoadScripts()
        ' With no folder, the current list is left as it is rather than cleared.
        If Not Directory.Exists(ScriptsFolder) Then Exit Sub
        Scripts.Clear()
        Dim vb As New List(Of String)
        Dim cs As New List(Of String)
        For Each sc In Directory.GetFiles(ScriptsFolder)
            ' The extension is compared lowercased, so "A.VB" counts. Other files are skipped, and
            ' subfolders aren't searched.
            Select Case Path.GetExtension(sc).ToLower
                Case ".vb"
                    vb.Add(sc)
                Case ".cs"
                    cs.Add(sc)
            End Select
        Next

        Dim errors As CodeDom.Compiler.CompilerErrorCollection = Nothing

        If vb.Count > 0 Then
            Scripts.AddRange(ScriptCompiler.LoadScripts(vb.ToArray, ScriptLanguage.VisualBasic, errors))
            ShowErrors(errors)
        End If

        ' This is reset so that the C# pass's ShowErrors does not show the Visual Basic errors
        ' again.
        errors = Nothing
        If cs.Count > 0 Then
            Scripts.AddRange(ScriptCompiler.LoadScripts(cs.ToArray, ScriptLanguage.CSharp, errors))
            ShowErrors(errors)
        End If
    End Sub

    Private Shared Sub ShowErrors(err As CodeDom.Compiler.CompilerErrorCollection)
        If Not err Is Nothing AndAlso err.Count > 0 Then
            Dim stb As New Text.StringBuilder
            For Each er As CodeDom.Compiler.CompilerError In err
                stb.AppendLine(String.Format("""{0}""{4}Line {1}, Column {2}: {3}", er.FileName, er.Line, er.Column, er.ErrorText, vbNewLine))
                stb.AppendLine()
            Next
            MessageBox.Show(stb.ToString,
                            "Script Compiler",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End If
    End Sub
End Class
End Namespace

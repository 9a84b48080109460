' Turns script source or a compiled library into ready-to-use Script instances. The public loaders
' either compile VB or C# source with CodeDom into an in-memory assembly or load a .dll, then
' GetScripts creates an instance of each concrete Script subclass in it. All compilations share
' one cached CompilerParameters set. On compile errors the optional err argument receives the
' errors and the loaders return an empty sequence rather than throwing.
Imports System
Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.Text

Public Class ScriptCompiler

    Public Overloads Shared Function LoadScript(ByVal FileName As String, _
                              Optional ByRef err As CompilerErrorCollection = Nothing) As System.Collections.Generic.IEnumerable(Of Script)
        Dim asm As System.Reflection.Assembly
        ' The extension is lowercased, so "Name.VB" and "name.vb" both pick the VB compiler; any
        ' extension other than .vb, .cs or .dll raises ArgumentException.
        Dim ext As String = IO.Path.GetExtension(FileName).ToLower
        If ext = ".vb" Then
            ' Source files are read with the system's default code page unless a byte order mark
            ' marks them as Unicode.
            asm = CompileAssembly(IO.File.ReadAllText(FileName, System.Text.Encoding.Default), ScriptLanguage.VB, err)
        ElseIf ext = ".cs" Then
            asm = CompileAssembly(IO.File.ReadAllText(FileName, System.Text.Encoding.Default), ScriptLanguage.CS, err)
        ElseIf ext = ".dll" Then
            ' Assembly.LoadFile needs an absolute path, hence GetFullPath for relative names.
            asm = System.Reflection.Assembly.LoadFile(IO.Path.GetFullPath(FileName))
        Else
            Throw New ArgumentException("Can't load script """ & FileName & """")
        End If
        Return GetScripts(asm)
    End Function

    Public Overloads Shared Function LoadScripts(ByVal FileNames() As String, _
                                                 ByVal lang As ScriptLanguage, _
                              Optional ByRef err As CompilerErrorCollection = Nothing) As System.Collections.Generic.IEnumerable(Of Script)
        ' All files are compiled together into one assembly, so scripts may reference types from
        ' each other's files.
        Dim asm As Assembly = CompileAssembly(FileNames, lang, err)
        Return GetScripts(asm)
    End Function

    Public Shared Function CompileScript(ByVal SourceCode As String, _
                                         ByVal Lang As ScriptLanguage, _
                              Optional ByRef err As CompilerErrorCollection = Nothing) As System.Collections.Generic.IEnumerable(Of Script)
        Dim asm As Assembly = CompileAssembly(SourceCode, Lang, err)
        Return GetScripts(asm)
    End Function

    ''' <summary>
    ''' Walks the BaseType chain upward; a class deriving from homograph reaches homograph, then
    ''' Script, and returns True, while a type whose chain passes Object and reaches Nothing returns
    ''' False.
    ''' </summary>
    Private Shared Function IsScript(ByVal t As Type) As Boolean
        If t Is GetType(Script) Then Return True
        If t.BaseType Is Nothing Then Return False
        Return IsScript(t.BaseType)
    End Function

    Private Shared Function GetScripts(ByVal ScriptAssembly As Assembly) As System.Collections.Generic.IEnumerable(Of Script)
        Dim scripts As New List(Of Script)
        ' A failed compilation passes Nothing here, which yields an empty list.
        If ScriptAssembly Is Nothing Then Return scripts
        For Each t As Type In ScriptAssembly.GetTypes
            If IsScript(t) AndAlso Not t.IsAbstract Then
                ' Only public parameterless constructors are found; script classes without one are
                ' skipped silently rather than failing the load.
                Dim ci As ConstructorInfo = t.GetConstructor(Type.EmptyTypes)
                If ci IsNot Nothing Then
                    Dim script As Script = DirectCast(ci.Invoke(Nothing), Script)
                    scripts.Add(script)
                End If
            End If
        Next
        Return scripts
    End Function

    Private Shared Function GetCodePropvider(ByVal Lang As ScriptLanguage) As CodeDomProvider
        Select Case Lang
            Case ScriptLanguage.VB : Return New Microsoft.VisualBasic.VBCodeProvider
            Case ScriptLanguage.CS : Return New Microsoft.CSharp.CSharpCodeProvider
            Case Else : Throw New ArgumentException("Unknown Language")
        End Select
    End Function

    ''' <summary>
    ''' Built once on first use and reused by every later compile, so changes to it affect all
    ''' scripts compiled afterwards.
    ''' </summary>
    Private Shared ReadOnly Property CompilerParameters As CompilerParameters
        Get
            If _CompilerParameters Is Nothing Then
                _CompilerParameters = New CompilerParameters With {.GenerateInMemory = True, _
                                                                   .TreatWarningsAsErrors = False, _
                                                                   .WarningLevel = 4}
                With _CompilerParameters.ReferencedAssemblies
                    ' The engine's own assembly is referenced where it was loaded from, so that
                    ' compiled scripts can inherit Script and use ProgressStatus.
                    .AddRange(New String() {"System.dll", _
                                                     "System.Windows.Forms.dll", _
                                                     "Microsoft.VisualBasic.dll", _
                                                     GetType(Script).Assembly.Location, _
                                                     "System.Xml.dll", _
                                                     "System.Xml.Linq.dll"})
                End With
            End If
            Return _CompilerParameters
        End Get
    End Property
    Private Shared _CompilerParameters As CompilerParameters

    Private Shared Function CompileAssembly(ByVal SourceCode As String, _
                                            ByVal Lang As ScriptLanguage, _
                         Optional ByRef err As CompilerErrorCollection = Nothing) As Assembly
        Dim prov As CodeDomProvider = GetCodePropvider(Lang)
        Dim CompiledAssembly As CompilerResults = prov.CompileAssemblyFromSource(CompilerParameters, SourceCode)
        ' Errors also holds warnings, so only real errors make this return Nothing instead of
        ' the assembly.
        If Not CompiledAssembly.Errors.HasErrors Then
            Return CompiledAssembly.CompiledAssembly
        Else
            ' err is written only on failure; on success it keeps whatever value the caller passed
            ' in.
            err = CompiledAssembly.Errors
            Return Nothing
        End If
    End Function

    Private Shared Function CompileAssembly(ByVal SourceFiles() As String, _
                                            ByVal Lang As ScriptLanguage, _
                         Optional ByRef err As CompilerErrorCollection = Nothing) As Assembly
        Dim prov As CodeDomProvider = GetCodePropvider(Lang)
        ' Unlike the source overload, the files are read by the compiler itself from the given
        ' paths.
        Dim CompiledAssembly As CompilerResults = prov.CompileAssemblyFromFile(CompilerParameters, SourceFiles)
        If Not CompiledAssembly.Errors.HasErrors Then
            Return CompiledAssembly.CompiledAssembly
        Else
            err = CompiledAssembly.Errors
            Return Nothing
        End If
    End Function
End Class

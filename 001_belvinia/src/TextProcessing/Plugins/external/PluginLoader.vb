' Loads plug-in assemblies from files and creates an instance of each concrete type that
' implements iPlugin and has a public parameterless constructor. Assemblies are cached under the
' path string as passed, so repeated calls reuse the loaded assembly but still create fresh
' instances.
Imports System.IO
Imports System.Reflection

Namespace belvinia.TextProcessing.Plugins.external
    Friend Class PluginLoader

        ''' <summary>
        ''' Keys compare case-insensitively under the current culture, so paths differing only in
        ''' case share one entry. A relative path and an absolute path to the same file do not.
        ''' </summary>
        Friend Shared LoadedAssemblies As New Dictionary(Of String, Assembly)(StringComparer.Create(Globalization.CultureInfo.CurrentCulture, True))

        Friend Shared Function GetPlugins(PluginFile As String) As List(Of iPlugin)
            Dim _assembly As Assembly = Nothing
            Dim PLu As New List(Of iPlugin)
            If Not LoadedAssemblies.TryGetValue(PluginFile, _assembly) Then
                ' LoadFile needs an absolute path, but the cache key stays the original string.
                _assembly = Assembly.LoadFile(Path.GetFullPath(PluginFile))
                LoadedAssemblies.Add(PluginFile, _assembly)
            End If
            ' GetTypes throws ReflectionTypeLoadException if any type cannot be loaded, so one bad
            ' type stops the whole file.
            Dim _types() As Type = _assembly.GetTypes
            For Each _type As Type In _types
                If GetType(iPlugin).IsAssignableFrom(_type) AndAlso Not _type.IsAbstract AndAlso _type.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
                    ' Creates new instances on every call, even for a cached assembly. Abstract
                    ' types and types without a public parameterless constructor are skipped.
                    PLu.Add(CType(Activator.CreateInstance(_type), iPlugin))
                End If
            Next
            Return PLu
        End Function

    End Class

End Namespace

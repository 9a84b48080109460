Imports System.IO

Namespace belvinia
''' <summary>
''' The program's web client. Files it downloads for later use belong in CacheFolder (under the
''' temp folder); ClearOldCache, run when the program closes, deletes those more than a week old.
''' </summary>
Friend Class WebClient
    Inherits System.Net.WebClient

    Friend Shared ReadOnly Property CacheFolder As String
        Get
            Return Path.Combine(Path.GetTempPath, "BelviNia_cache")
        End Get
    End Property

    Friend Shared Sub ClearOldCache()
        If Not Directory.Exists(CacheFolder) Then Return
        For Each f As String In Directory.GetFiles(CacheFolder)
            Try
                If File.GetLastWriteTime(f) < Now.AddDays(-7) Then File.Delete(f)
            Catch ex As Exception
            End Try
        Next
    End Sub
End Class
End Namespace

' Keeps a shared, case-insensitive map from project file paths to loaded projects. UpdateLib
' brings the map in line with the files in the application's Lib folder and raises LibUpdated with
' the projects added in that run. GetProjects and CheckIfFileImported read from this map.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace belvinia
Friend NotInheritable Class kbLibrary
    ''' <summary>
    ''' A fixed-width date format with the most significant part first, so dates in sort keys
    ''' compare as strings in time order.
    ''' </summary>
    Friend Const SortDateFmt As String = "yyyy.MM.dd HH\:mm\:ss"

    Public Shared Libb As New Dictionary(Of String, kbProject)(StringComparer.Create(Globalization.CultureInfo.CurrentCulture, True))

    Public Shared Sub UpdateLib()
        Dim newx As New List(Of kbProject)
        SyncLock Libb
            ' Walks backwards by position so removing an entry does not skip ones still to be
            ' checked.
            For i As Integer = Libb.Count - 1 To 0 Step -1
                If Not File.Exists(Libb.Keys(i)) Then
                    Libb.Remove(Libb.Keys(i))
                End If
            Next

            ' Only .xml and .xml.gz files not yet in the map are loaded. A missing Lib folder is
            ' created, and no entries are added.
            If Directory.Exists(appPath("Lib")) Then
                For Each fn As String In Directory.GetFiles(appPath("Lib"), "*.*")
                    If Not Libb.ContainsKey(fn) Then
                        If fn.ToLower.EndsWith(".xml") OrElse fn.ToLower.EndsWith(".xml.gz") Then
                            Dim proj As kbProject = kbProject.LoadProj(fn, False)
                            ' Count is read before Add, so each project gets the position it is
                            ' added at.
                            proj.lIndex = Libb.Count
                            Libb.Add(fn, proj)
                            newx.Add(proj)
                        End If
                    End If
                Next
            Else
                Directory.CreateDirectory(appPath("Lib"))
            End If

        End SyncLock
        ' Raised outside the lock, with an empty list when nothing new was found.
        RaiseEvent LibUpdated(newx)
    End Sub

    Public Shared Function CheckIfFileImported(fn As String) As Boolean
        For Each p As kbProject In Libb.Values
            If String.Compare(p.Info.SourceFile, fn, True) = 0 Then
                Return True
            End If
        Next
        Return False
    End Function


    Public Shared Event LibUpdated(newprojects As IList(Of kbProject))

    Public Shared Function GetProjects(SortC As Int32, ReversedOrder As Boolean, FilterString As String) As IList(Of kbProject)
        Dim L As New SortedList(Of String, kbProject)
        Dim str As String = ""
        Dim strc As UInt32 = 0
        ' The filter is escaped, so it matches as literal text anywhere in the project's ToString,
        ' ignoring case.
        Dim regexFilter As Regex = IIf(String.IsNullOrEmpty(FilterString), Nothing, New Regex(Regex.Escape(FilterString), RegexOptions.IgnoreCase))
        For Each p As kbProject In Libb.Values
            If regexFilter Is Nothing OrElse regexFilter.IsMatch(p.ToString) Then
                ' Each SortC value puts a different field first in the key, and the rest break
                ' ties; the SortedList then orders projects by that key.
                If SortC = 0 Then
                    str = p.Info.Name & p.Info.Sequence & p.Info.SequenceIndex & p.Info.Author & p.Info.Modified.ToString(SortDateFmt) & p.Info.Created.ToString(SortDateFmt)
                ElseIf SortC = 1 Then
                    str = p.Info.Author & p.Info.Sequence & p.Info.SequenceIndex & p.Info.Name & p.Info.Modified.ToString(SortDateFmt) & p.Info.Created.ToString(SortDateFmt)
                ElseIf SortC = 2 Then
                    str = p.Info.Sequence & p.Info.SequenceIndex & p.Info.Author & p.Info.Name & p.Info.Modified.ToString(SortDateFmt) & p.Info.Created.ToString(SortDateFmt)
                ElseIf SortC = 3 Then
                    str = p.Info.Created.ToString(SortDateFmt) & p.Info.Name & p.Info.Sequence & p.Info.SequenceIndex & p.Info.Author & p.Info.Modified.ToString(SortDateFmt)
                ElseIf SortC = 4 Then
                    str = p.Info.Modified.ToString(SortDateFmt) & p.Info.Name & p.Info.Sequence & p.Info.SequenceIndex & p.Info.Author & p.Info.Created.ToString(SortDateFmt)
                End If
                If String.IsNullOrEmpty(str) Then
                    str = "яя"
                End If
                Dim str2 As String = str
                ' Duplicate keys get a counter appended. Two projects keyed A become A and A1, and
                ' the counter keeps rising across projects, so a later duplicate B becomes B2.
                While L.ContainsKey(str2)
                    strc += 1UI
                    str2 = str & strc
                End While
                L.Add(str2, p)
            End If
        Next
        If ReversedOrder Then
            ' Reversed order returns a new list; otherwise the sorted list's own value collection
            ' is returned.
            Return L.Values.Reverse.ToList
        Else
            Return L.Values
        End If
    End Function

End Class

End Namespace

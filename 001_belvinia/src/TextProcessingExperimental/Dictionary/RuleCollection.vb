' Keeps an ordered list of rules that refuses duplicates and rules with parse errors unless told
' to accept them. A hash set of raw pattern texts mirrors the list, so Add, Insert, Remove and
' indexer writes can check for duplicates without scanning. Counters record how many rules were
' turned away as duplicates or accepted with errors.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessingExperimental.Dictionary
    Public Class RuleCollection
        Inherits List(Of Rule)

        ''' <summary>
        ''' A rule without a compiled regex is matched through the static Regex.IsMatch with default
        ''' options; the first rule that matches ends the scan.
        ''' </summary>
        Public Function IsMatch(t As String) As Boolean
            For Each v As Rule In Me
                If v.RegExPattern Is Nothing Then
                    If Regex.IsMatch(t, v.Pattern) Then Return True
                Else
                    If v.RegExPattern.IsMatch(t) Then Return True
                End If
            Next
            Return False
        End Function

        Private _AllowDuplicates As Boolean = False
        Property AllowDuplicates As Boolean
            Get
                Return _AllowDuplicates
            End Get
            Set(value As Boolean)
                _AllowDuplicates = value
            End Set
        End Property

        Private Dup As New HashSet(Of String)
        Private DupCount As Integer
        ReadOnly Property DuplicatesCount As Integer
            Get
                Return DupCount
            End Get
        End Property

        Private _AllowErrors As Boolean = False
        Property AllowErrors As Boolean
            Get
                Return _AllowErrors
            End Get
            Set(value As Boolean)
                _AllowErrors = value
            End Set
        End Property
        Private _err As Integer = 0
        ReadOnly Property ErrorCount As Integer
            Get
                Return _err
            End Get
        End Property


        Public Overloads Sub Add(item As Rule)

            ' An errored rule is dropped silently while AllowErrors is off, so ErrorCount counts
            ' only errored rules that were kept.
            If item.Err IsNot Nothing Then
                If Not AllowErrors Then Exit Sub
                _err += 1
            End If

            If Not AllowDuplicates AndAlso Dup.Contains(item.rawPattern) Then
                DupCount += 1
                Exit Sub
            End If

            MyBase.Add(item)
            ' With AllowDuplicates on, the pattern is added again; the HashSet ignores the repeat.
            Dup.Add(item.rawPattern)
        End Sub

        Overloads Sub Clear()
            MyBase.Clear()
            Dup.Clear()
            DupCount = 0
            _err = 0
        End Sub

        Overloads Function Remove(item As Rule) As Boolean
            Dim removed As Boolean = MyBase.Remove(item)
            ' When duplicates are allowed another rule may share the raw pattern, so the pattern
            ' stays in the set until the last such rule is gone.
            If removed AndAlso Not Exists(Function(r) String.Equals(r.rawPattern, item.rawPattern)) Then Dup.Remove(item.rawPattern)
            Return removed
        End Function

        Overloads Sub Insert(index As Integer, item As Rule)
            If Not AllowDuplicates AndAlso Dup.Contains(item.rawPattern) Then
                DupCount += 1
                Exit Sub
            End If

            MyBase.Insert(index, item)
            Dup.Add(item.rawPattern)
        End Sub

        Default Public Overloads Property Item(index As Integer) As Rule
            Get
                Return MyBase.Item(index)
            End Get
            Set(value As Rule)
                ' The old rule's pattern is taken out before the check so a rule can be replaced
                ' by one with the same raw pattern; if the new rule is refused, the old pattern is
                ' put back.
                If Dup.Contains(MyBase.Item(index).rawPattern) Then Dup.Remove(MyBase.Item(index).rawPattern)
                If Not AllowDuplicates AndAlso Dup.Contains(value.rawPattern) Then
                    DupCount += 1
                    Dup.Add(MyBase.Item(index).rawPattern)
                    Exit Property
                End If

                MyBase.Item(index) = value
                Dup.Add(value.rawPattern)
            End Set
        End Property

        Overloads Sub RemoveAt(index As Integer)
            If Dup.Contains(MyBase.Item(index).rawPattern) Then Dup.Remove(MyBase.Item(index).rawPattern)
            MyBase.RemoveAt(index)
        End Sub
    End Class
End Namespace

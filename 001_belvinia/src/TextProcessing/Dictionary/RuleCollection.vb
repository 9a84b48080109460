' Provides two rule containers that drop repeated entries and count how many they dropped.
' RuleCollection is an ordered list that tracks each stored rule's rawPattern in a HashSet. Add,
' Insert and the indexer use that set to refuse a pattern already present, and Add can also refuse
' rules with Err set. OptimizedRuleCollection is a dictionary from word to rule, with case
' handling fixed by its comparer. It keeps the first rule for each key and enumerates as its
' rules.
Namespace belvinia.TextProcessing.Dictionary
Class RuleCollection : Inherits List(Of Rule)
    Private _AllowDuplicates As Boolean = False
    ''' <summary>
    ''' Holds the rawPattern of stored rules, updated by each mutator so duplicate checks need no
    ''' scan of the list.
    ''' </summary>
    Private Dup As New HashSet(Of String)
    Private DupCount As Integer

    ''' <summary>
    ''' Returns true at the first rule that matches, checking in list order; an empty collection
    ''' gives false.
    ''' </summary>
    Public Function IsMatch(ByVal t As String) As Boolean
        For Each x As Rule In Me
            If x.IsMatch(t) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Property AllowDuplicates() As Boolean
        Get
            Return _AllowDuplicates
        End Get
        Set(ByVal Value As Boolean)
            _AllowDuplicates = Value
        End Set
    End Property

    Public ReadOnly Property DuplicatesCount As Integer
        Get
            Return DupCount

        End Get
    End Property

    Private _AllowErrors As Boolean = False
    Public Property AllowErrors() As Boolean
        Get
            Return _AllowErrors
        End Get
        Set(ByVal Value As Boolean)
            _AllowErrors = Value
        End Set
    End Property

    Private _err As Integer = 0
    Public ReadOnly Property ErrorCount() As Integer
        Get
            Return _err

        End Get
    End Property

    ''' <summary>
    ''' A rule with Err is dropped unless AllowErrors is set, in which case it is counted in
    ''' ErrorCount and then goes through the duplicate check like any other. Calls made through a
    ''' List(Of Rule) reference reach List.Add and skip these checks.
    ''' </summary>
    Public Sub Add(ByVal item As Rule)
        If item.Err IsNot Nothing Then
            If AllowErrors Then
                _err += 1
            Else
                Exit Sub
            End If
        End If
        If Not AllowDuplicates AndAlso Dup.Contains(item.rawPattern) Then
            DupCount += 1
            Exit Sub
        Else
            MyBase.Add(item)
            Dup.Add(item.rawPattern)
        End If
    End Sub

    Public Sub Clear()
        MyBase.Clear()
        Dup.Clear()
        DupCount = 0
        _err = 0
    End Sub

    Public Shadows Function Remove(ByVal item As Rule) As Boolean
        Dim removed As Boolean = MyBase.Remove(item)
        ' With AllowDuplicates, several rules may share a rawPattern, so the pattern leaves Dup
        ' only when no remaining rule carries it.
        If removed AndAlso Not Exists(Function(r) String.Equals(r.rawPattern, item.rawPattern)) Then Dup.Remove(item.rawPattern)
        Return removed
    End Function

    Public Shadows Sub Insert(ByVal index As Integer, ByVal item As Rule)
        ' Only the duplicate check is made here; Err is not examined.
        If Not AllowDuplicates AndAlso Dup.Contains(item.rawPattern) Then
            DupCount += 1
            Exit Sub
        Else
            MyBase.Insert(index, item)
            Dup.Add(item.rawPattern)
        End If
    End Sub

    Default Public Shadows Property Item(ByVal index As Integer) As Rule
        Get
            Return MyBase.Item(index)
        End Get
        Set(ByVal value As Rule)
            ' The old rule's pattern is taken out first so a slot can be replaced by a rule with
            ' the same rawPattern; replacing "cat" with another "cat" finds no conflict. If the
            ' new pattern is a duplicate, the old pattern is put back and the slot stays
            ' unchanged.
            If Dup.Contains(MyBase.Item(index).rawPattern) Then Dup.Remove(MyBase.Item(index).rawPattern)
            If Not AllowDuplicates AndAlso Dup.Contains(value.rawPattern) Then
                Dup.Add(MyBase.Item(index).rawPattern)
                DupCount += 1
                Exit Property
            Else
                MyBase.Item(index) = value
                Dup.Add(value.rawPattern)
            End If
        End Set
    End Property

    Public Shadows Sub RemoveAt(ByVal index As Integer)
        If Dup.Contains(MyBase.Item(index).rawPattern) Then Dup.Remove(MyBase.Item(index).rawPattern)
        MyBase.RemoveAt(index)
    End Sub
End Class

Class OptimizedRuleCollection
    Inherits Dictionary(Of String, Rule)
    Implements IEnumerable(Of Rule)

    Private DupCount As Integer

    Public ReadOnly Property DuplicatesCount As Integer
        Get
            Return DupCount
        End Get
    End Property

    ''' <summary>
    ''' Keys compare under kbTextCulture; with IgnoreCase True, "Word" and "word" are one key.
    ''' </summary>
    Public Sub New(ByVal IgnoreCase As Boolean)
        MyBase.New(StringComparer.Create(kbTextCulture, IgnoreCase))
    End Sub

    ''' <summary>
    ''' Keeps the first rule for a key and only counts later ones, where Dictionary.Add would throw.
    ''' </summary>
    Public Overloads Sub Add(ByVal Key As String, ByVal Value As Rule)
        If MyBase.ContainsKey(Key) Then
            DupCount += 1
        Else
            MyBase.Add(Key, Value)
        End If
    End Sub

    Public Overloads Sub Clear()
        DupCount = 0
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' Lets For Each over the collection yield Rule values directly instead of key/value pairs.
    ''' </summary>
    Public Overloads Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of Rule) Implements System.Collections.Generic.IEnumerable(Of Rule).GetEnumerator
        Return Me.Values.GetEnumerator
    End Function

End Class
End Namespace

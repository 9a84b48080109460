' Keeps every item in a backing list and keeps a second list holding only the items that pass
' Filter, and exposes that second list through IList. Every write goes to the backing list, and
' UpdateFilter then rebuilds the filtered list in backing order and raises ListUpdated. Count, the
' indexer, IndexOf, Contains and enumeration all see only the filtered list. BeginUpdate holds off
' rebuilding until EndUpdate, which rebuilds once.
Namespace belvinia
Public Class FilteredList(Of T)
    Implements IList(Of T)

    ''' <summary>
    ''' baselist holds every item in insertion order, and flist is derived from it by UpdateFilter;
    ''' only Clear writes flist directly.
    ''' </summary>
    Dim baselist As New List(Of T)
    Dim flist As New List(Of T)

    Friend ReadOnly Property AllItems As IEnumerable(Of T)
        Get
            Return baselist
        End Get
    End Property

    Public Sub New()

    End Sub

    Public Sub New(Filter As Func(Of T, Boolean))
        Me.Filter = Filter
    End Sub

    Friend Overridable Property Filter As Func(Of T, Boolean)

    Friend Event ListUpdated As EventHandler

    Dim PreventUpdate As Boolean = False
    ''' <summary>
    ''' Rebuilds flist from scratch, so with baselist {1,2,3,4} and an even-number filter it holds
    ''' {2,4}; with no filter it copies all items.
    ''' </summary>
    Private Sub UpdateFilter()
        ' Between BeginUpdate and EndUpdate, writes still reach baselist but flist stays stale, so
        ' indexed access maps through old positions.
        If PreventUpdate Then Exit Sub
        SyncLock flist
            flist.Clear()
            If Filter Is Nothing Then
                flist.AddRange(baselist)
            Else
                flist.AddRange(baselist.Where(Filter))
            End If
        End SyncLock
        RaiseEvent ListUpdated(Me, New EventArgs)
    End Sub

    Public Sub BeginUpdate()
        PreventUpdate = True
    End Sub

    Public Sub EndUpdate()
        PreventUpdate = False
        UpdateFilter()
    End Sub

    Public Sub AddRange(collection As IEnumerable(Of T))
        baselist.AddRange(collection)
        UpdateFilter()
    End Sub

    Public Sub Add(item As T) Implements ICollection(Of T).Add
        baselist.Add(item)
        UpdateFilter()
    End Sub


    ''' <summary>
    ''' Both lists are emptied directly, without UpdateFilter, so no ListUpdated event is raised.
    ''' </summary>
    Public Sub Clear() Implements ICollection(Of T).Clear
        baselist.Clear()
        flist.Clear()
    End Sub

    Public Function Contains(item As T) As Boolean Implements ICollection(Of T).Contains
        Return flist.Contains(item)
    End Function

    Public Sub CopyTo(array() As T, arrayIndex As Integer) Implements ICollection(Of T).CopyTo
        flist.CopyTo(array, arrayIndex)
    End Sub

    Public ReadOnly Property Count As Integer Implements ICollection(Of T).Count
        Get
            Return flist.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of T).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(item As T) As Boolean Implements ICollection(Of T).Remove
        If baselist.Remove(item) Then
            UpdateFilter()
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        Return flist.GetEnumerator
    End Function

    Public Function IndexOf(item As T) As Integer Implements IList(Of T).IndexOf
        Return flist.IndexOf(item)
    End Function

    Public Sub Insert(index As Integer, item As T) Implements IList(Of T).Insert
        ' Maps a filtered position to a backing position, placing the item before the one now at
        ' flist(index); index equal to flist.Count appends. With baselist {1,2,3,4}, flist {2,4}
        ' and Insert(1, 6), item 4 sits at 3, giving {1,2,3,6,4}.
        Dim tindex = If(index = flist.Count, baselist.Count, baselist.IndexOf(flist(index)))
        baselist.Insert(tindex, item)
        UpdateFilter()
    End Sub

    Default Public Property Item(index As Integer) As T Implements IList(Of T).Item
        Get
            Return flist(index)
        End Get
        Set(value As T)
            ' IndexOf returns the first equal item in baselist, so with duplicates the earliest
            ' one is the one replaced.
            Dim tindex = baselist.IndexOf(flist(index))
            baselist(tindex) = value
            UpdateFilter()
        End Set
    End Property

    Public Sub RemoveAt(index As Integer) Implements IList(Of T).RemoveAt
        ' As in the setter, the first equal item in baselist is the one removed.
        Dim tindex = baselist.IndexOf(flist(index))
        baselist.RemoveAt(tindex)
        UpdateFilter()
    End Sub

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return flist.GetEnumerator
    End Function
End Class
End Namespace

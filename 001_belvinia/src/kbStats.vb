' Keeps the program's cumulative writing statistics in one shared kbStats instance and persists
' them to stats.xml. Add updates the totals and, when settings allow, a per-project archive keyed
' by a hash. It then requests a save that a 30-second timer performs later. Save(True) copies the
' XML-ignored dictionary into the Projects list before serializing. Load reads the file back,
' using XmlSerializer as a fallback and rebuilding the dictionary from that list. The lock guards
' the changes made by Add, Clear and Save.
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Timers

Namespace belvinia
<EditorBrowsable(EditorBrowsableState.Never), XMLSerializable> Public Class kbStats
    Private Shared _Stats As New kbStats
    Public Property WrittenTime As TimeSpan
    ''' <summary>
    ''' Carries WrittenTime as a tick count so the duration is stored as a plain number; reading and
    ''' writing it go straight through to WrittenTime.
    ''' </summary>
    Public Property WrittenTimeTicks As Long
        Get
            Return WrittenTime.Ticks
        End Get
        Set(value As Long)
            WrittenTime = New TimeSpan(value)
        End Set
    End Property
    Public Property WrittenMiB As Double
    Public Property WrittenChars As ULong
    Public Property WrittenProjects As ULong
    Public Property WrittenBlocks As ULong

    ''' <summary>
    ''' Working lookup keyed by ProjKey. It is not serialized, so Save copies it into Projects and
    ''' the fallback load rebuilds it from there.
    ''' </summary>
    <XmlIgnore> Public Property ProjectsArchive As New Dictionary(Of String, ProjectArchiveEntery)
    Public Property Projects As List(Of ProjectArchiveEntery)
    Private Shared ReadOnly StatsLock As New Object
    Private Shared Function ProjKey(ByVal p As kbProject) As String
        ' The four fields are joined with no separator before hashing, so the key changes if any
        ' of them changes.
        Dim s As String = p.Info.Name & p.Info.Author & p.Info.Sequence & p.Info.SequenceIndex
        Dim Key As String
        Using x As MD5 = MD5.Create
            Dim hash() As Byte = x.ComputeHash(System.Text.Encoding.Unicode.GetBytes(s))
            ' A 16-byte MD5 digest becomes a 24-character Base64 string.
            Key = Convert.ToBase64String(hash)
        End Using
        Return Key
    End Function

    Friend Shared Sub Add(proj As kbProject, WrittenTime As TimeSpan, WrittenMib As Double, WrittenChars As ULong, writtenBlocks As ULong)
        ' A Stats setting of zero or less disables all collection. A value of 1 records totals
        ' only, and values above 1 also record projects.
        If SettingsContainer.Settings.Stats <= 0 Then Exit Sub

        SyncLock StatsLock
        If SettingsContainer.Settings.Stats > 1 AndAlso proj IsNot Nothing Then
            Dim Key As String = ProjKey(proj)
            ' A project seen before only refreshes its write and modified dates. WrittenProjects
            ' counts distinct keys, not writes.
            If Stats.ProjectsArchive.ContainsKey(Key) Then
                With Stats.ProjectsArchive(Key)
                    .DateWritten = Now
                    .DateModified = proj.Info.Modified
                End With
            Else
                With Stats
                    .ProjectsArchive.Add(Key, New ProjectArchiveEntery With {.Key = Key, .Author = proj.Info.Author, .Name = proj.Info.Name, .Sequence = proj.Info.Sequence, .SequenceIndex = proj.Info.SequenceIndex, .DateAdded = proj.Info.Created, .DateModified = proj.Info.Modified, .DateWritten = Now})
                    .WrittenProjects += 1
                End With
            End If
        End If

        With Stats
            .WrittenTime += WrittenTime
            .WrittenMiB += WrittenMib
            .WrittenChars += WrittenChars
            .WrittenBlocks += writtenBlocks
        End With
        End SyncLock
        ' Called after the lock is released. It only enables the delay timer, so many quick writes
        ' can lead to a single file write.
        Save(False)
    End Sub

    <XMLSerializable> Public Class ProjectArchiveEntery
        Public Property Key As String
        Public Property Name As String
        Public Property Author As String
        Public Property Sequence As String
        Public Property SequenceIndex As Integer

        Public Property DateWritten As Date
        Public Property DateAdded As Date
        Public Property DateModified As Date
    End Class

    Friend Shared ReadOnly Property StatsXmlFile As String
        Get
            Return IO.Path.Combine(kbDataFolder.appPath, "stats.xml")
        End Get
    End Property
    Friend Shared Property Stats As kbStats
        Get
            Return _Stats
        End Get
        Private Set(value As kbStats)
            _Stats = value
        End Set
    End Property

    Friend Shared Sub Load()
        _Stats = New kbStats
        If Not IO.File.Exists(StatsXmlFile) Then Exit Sub
        Try
            Dim x As New Xml.XmlDocument, s As Boolean = False
            ' With no resolver, loading the file fetches no external resources.
            x.XmlResolver = Nothing
            x.Load(StatsXmlFile)
            _Stats = New kbStats
            s = XMLserializer.DeSerialize(x, _Stats, "kbStats")
            ' On success the primary deserializer's result is kept as is. Any failure or exception
            ' falls through to the XmlSerializer path.
            If s Then Exit Sub
        Catch ex As Exception
        End Try
        Dim FS As New IO.FileStream(StatsXmlFile, IO.FileMode.Open, IO.FileAccess.Read)
        Dim FLx As Xml.Serialization.XmlSerializer
        Dim x1 As kbStats
        Try
            FLx = New Xml.Serialization.XmlSerializer(GetType(kbStats))
            x1 = FLx.Deserialize(FS)
            ' Stats is replaced only after Deserialize returns. If it throws, the error is
            ' swallowed and the instance from the first attempt stays.
            Stats = x1
            Stats.ProjectsArchive.Clear()
            For f As Integer = 0 To Stats.Projects.Count - 1
                Stats.ProjectsArchive.Add(Stats.Projects(f).Key, Stats.Projects(f))
            Next
        Catch ex As Exception
        End Try
        FS.Close()
    End Sub

    Private Shared WithEvents SaveDelay As New System.Timers.Timer(30000)
    Private Shared Sub SaveDelay_Elapsed(sender As Object, e As ElapsedEventArgs) Handles SaveDelay.Elapsed
        ' Disabling first stops the auto-resetting timer from firing again every 30 seconds.
        SaveDelay.Enabled = False
        Save(True)
    End Sub
    ''' <summary>
    ''' p selects what is reset: 0 resets everything, 1 resets only the counters and 2 resets only
    ''' the project records.
    ''' </summary>
    Friend Shared Sub Clear(Optional p As Integer = 0)
        SyncLock StatsLock
        With Stats
            If p = 2 Or p = 0 Then
                If .Projects IsNot Nothing Then .Projects.Clear()
                .ProjectsArchive.Clear()
            End If
            If p = 1 Or p = 0 Then
                .WrittenBlocks = 0
                .WrittenChars = 0
                .WrittenMiB = 0
                .WrittenProjects = 0
                .WrittenTime = TimeSpan.Zero
                .WrittenTimeTicks = 0
            End If
        End With
        End SyncLock
        Save(True)
    End Sub

    Friend Shared Sub Save(Immediately As Boolean)
        If Not Immediately Then
            SaveDelay.Enabled = True
            Exit Sub
        End If
        SaveDelay.Enabled = False
        SyncLock StatsLock
        ' Projects is refilled from the dictionary on each save, so the list written to disk
        ' matches ProjectsArchive.
        If Stats.Projects Is Nothing Then : Stats.Projects = New List(Of ProjectArchiveEntery) : Else : Stats.Projects.Clear() : End If
        For i = 0 To Stats.ProjectsArchive.Count - 1
            Stats.Projects.Add(Stats.ProjectsArchive.Values(i))
        Next
        ' Serializing and saving happen inside the lock so that Add or Clear cannot change the
        ' data mid-write.
        Dim x As Xml.XmlDocument = XMLserializer.Serialize(Stats, "kbStats")
        x.Save(StatsXmlFile)
        End SyncLock
    End Sub
End Class
End Namespace

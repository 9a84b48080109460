' Stand-in for Nomad.Archive.SevenZip (the COM interfaces of the native archive library 7z.dll):
' only the members 001's ArchiveExtractor calls. The work is handed on to the SharpCompress
' package, which reads zip, 7z and rar archives.

Imports SharpCompress.Archives

Namespace Nomad.Archive.SevenZip

    Public Enum KnownSevenZipFormat
        SevenZip
        Zip
        Rar
    End Enum

    Public Enum ItemPropId
        kpidPath = 3
        kpidIsFolder = 6
        kpidSize = 7
    End Enum

    Public Enum AskMode
        kExtract = 0
        kTest = 1
        kSkip = 2
    End Enum

    Public Enum OperationResult
        kOK = 0
        kUnSupportedMethod = 1
        kDataError = 2
        kCRCError = 3
    End Enum

    ''' <summary>A property value handed out by an archive.</summary>
    Public Class PropVariant
        Private value As Object

        Friend Sub SetObject(v As Object)
            value = v
        End Sub

        Public Function GetObject() As Object
            Return value
        End Function
    End Class

    Public Interface ISequentialOutStream
        ''' <summary>Writes size bytes of data; returns 0 on success.</summary>
        Function Write(data As Byte(), size As UInteger) As Integer
    End Interface

    Public Interface IArchiveExtractCallback
        Sub SetTotal(total As ULong)
        Sub SetCompleted(ByRef completeValue As ULong)
        Function GetStream(index As UInteger, ByRef outStream As ISequentialOutStream, askExtractMode As AskMode) As Integer
        Sub PrepareOperation(askExtractMode As AskMode)
        Sub SetOperationResult(resultEOperationResult As OperationResult)
    End Interface

    Public Interface IInArchive
        ''' <summary>Returns 0 when the stream holds an archive of this format, 1 when not.</summary>
        Function Open(stream As InStreamWrapper, maxCheckStartPosition As ULong, openArchiveCallback As Object) As Integer
        Function Close() As Integer
        Function GetNumberOfItems() As UInteger
        Sub GetProperty(index As UInteger, propID As ItemPropId, ByRef value As PropVariant)
        ''' <summary>
        ''' Extracts the given items (all items when indices is Nothing) through the callback; a
        ''' nonzero testMode only checks them.
        ''' </summary>
        Function Extract(indices As UInteger(), numItems As UInteger, testMode As Integer, extractCallback As IArchiveExtractCallback) As Integer
    End Interface

    ''' <summary>A readable, seekable stream handed to an archive.</summary>
    Public Class InStreamWrapper
        Implements IDisposable
        Friend ReadOnly BaseStream As IO.Stream

        Public Sub New(baseStream As IO.Stream)
            Me.BaseStream = baseStream
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            BaseStream.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Passes what an archive extracts on to the caller's stream. Dispose flushes it and leaves it
    ''' open for the caller.
    ''' </summary>
    Public Class OutStreamWrapper
        Implements ISequentialOutStream, IDisposable
        Private ReadOnly BaseStream As IO.Stream

        Public Sub New(baseStream As IO.Stream)
            Me.BaseStream = baseStream
        End Sub

        Public Function Write(data() As Byte, size As UInteger) As Integer Implements ISequentialOutStream.Write
            BaseStream.Write(data, 0, CInt(size))
            Return 0
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If BaseStream.CanWrite Then BaseStream.Flush()
        End Sub
    End Class

    Public Class SevenZipFormat
        ' Class ids of the formats this stand-in reads (its own numbering).
        Private Shared ReadOnly ClassIds As New Dictionary(Of KnownSevenZipFormat, Guid) From {
            {KnownSevenZipFormat.SevenZip, New Guid("5b1e7c10-0001-4a3e-9c1d-7a9f00000007")},
            {KnownSevenZipFormat.Zip, New Guid("5b1e7c10-0001-4a3e-9c1d-7a9f00000001")},
            {KnownSevenZipFormat.Rar, New Guid("5b1e7c10-0001-4a3e-9c1d-7a9f00000003")}}

        ''' <summary>libraryPath names the native library; this stand-in needs none and ignores it.</summary>
        Public Sub New(libraryPath As String)
        End Sub

        Public Shared Function GetClassIdFromKnownFormat(format As KnownSevenZipFormat) As Guid
            Dim id As Guid
            If ClassIds.TryGetValue(format, id) Then Return id
            Return Guid.Empty
        End Function

        Public Function CreateInArchive(classId As Guid) As IInArchive
            For Each kv In ClassIds
                If kv.Value = classId Then Return New InArchive(kv.Key)
            Next
            Throw New ArgumentException("Unknown archive format class id.", NameOf(classId))
        End Function
    End Class

    Friend Class InArchive
        Implements IInArchive
        Private ReadOnly format As KnownSevenZipFormat
        Private stream As InStreamWrapper
        Private archive As IArchive
        Private entries As List(Of IArchiveEntry)

        Friend Sub New(format As KnownSevenZipFormat)
            Me.format = format
        End Sub

        ''' <summary>
        ''' This stub ignores maxCheckStartPosition and openArchiveCallback, whereas 7-Zip's own
        ''' Open uses maxCheckStartPosition as the farthest offset at which it looks for the archive
        ''' signature.
        ''' </summary>
        Public Function Open(stream As InStreamWrapper, maxCheckStartPosition As ULong, openArchiveCallback As Object) As Integer Implements IInArchive.Open
            Close()
            Dim s = stream.BaseStream
            Dim isFormat As Boolean
            Select Case format
                Case KnownSevenZipFormat.Zip : isFormat = Global.SharpCompress.Archives.Zip.ZipArchive.IsZipFile(s)
                Case KnownSevenZipFormat.Rar : isFormat = Global.SharpCompress.Archives.Rar.RarArchive.IsRarFile(s)
                Case Else : isFormat = Global.SharpCompress.Archives.SevenZip.SevenZipArchive.IsSevenZipFile(s)
            End Select
            s.Position = 0
            If Not isFormat Then Return 1
            Select Case format
                Case KnownSevenZipFormat.Zip : archive = Global.SharpCompress.Archives.Zip.ZipArchive.Open(s)
                Case KnownSevenZipFormat.Rar : archive = Global.SharpCompress.Archives.Rar.RarArchive.Open(s)
                Case Else : archive = Global.SharpCompress.Archives.SevenZip.SevenZipArchive.Open(s)
            End Select
            Me.stream = stream
            entries = archive.Entries.ToList()
            Return 0
        End Function

        Public Function Close() As Integer Implements IInArchive.Close
            If archive IsNot Nothing Then archive.Dispose()
            If stream IsNot Nothing Then stream.Dispose()
            archive = Nothing
            stream = Nothing
            entries = Nothing
            Return 0
        End Function

        Public Function GetNumberOfItems() As UInteger Implements IInArchive.GetNumberOfItems
            If entries Is Nothing Then Return 0
            Return CUInt(entries.Count)
        End Function

        Public Sub GetProperty(index As UInteger, propID As ItemPropId, ByRef value As PropVariant) Implements IInArchive.GetProperty
            If value Is Nothing Then value = New PropVariant
            Dim e = entries(CInt(index))
            Select Case propID
                Case ItemPropId.kpidPath : value.SetObject(e.Key.Replace("/"c, "\"c))
                Case ItemPropId.kpidIsFolder : value.SetObject(e.IsDirectory)
                Case ItemPropId.kpidSize : value.SetObject(CULng(e.Size))
                Case Else : value.SetObject(Nothing)
            End Select
        End Sub

        Public Function Extract(indices() As UInteger, numItems As UInteger, testMode As Integer, extractCallback As IArchiveExtractCallback) As Integer Implements IInArchive.Extract
            If entries Is Nothing Then Return 1
            Dim items As IEnumerable(Of UInteger)
            If indices Is Nothing Then
                items = Enumerable.Range(0, entries.Count).Select(Function(i) CUInt(i))
            Else
                items = indices.Take(CInt(Math.Min(numItems, CUInt(indices.Length))))
            End If
            Dim mode = If(testMode <> 0, AskMode.kTest, AskMode.kExtract)
            Dim total As ULong = 0
            For Each i In items
                total += CULng(Math.Max(0L, entries(CInt(i)).Size))
            Next
            extractCallback.SetTotal(total)
            Dim done As ULong = 0
            Dim buf(65535) As Byte
            For Each i In items
                Dim e = entries(CInt(i))
                Dim outStream As ISequentialOutStream = Nothing
                extractCallback.GetStream(i, outStream, mode)
                extractCallback.PrepareOperation(mode)
                Dim result = OperationResult.kOK
                If Not e.IsDirectory Then
                    Try
                        Using es = e.OpenEntryStream()
                            Do
                                Dim n = es.Read(buf, 0, buf.Length)
                                If n <= 0 Then Exit Do
                                If outStream IsNot Nothing AndAlso mode = AskMode.kExtract Then outStream.Write(buf, CUInt(n))
                                done += CULng(n)
                                extractCallback.SetCompleted(done)
                            Loop
                        End Using
                    Catch ex As NotSupportedException
                        result = OperationResult.kUnSupportedMethod
                    Catch ex As Exception
                        ' Every failure other than NotSupportedException becomes kDataError, so
                        ' this stub never reports kCRCError, which 7-Zip gives when an extracted
                        ' item's checksum does not match.
                        result = OperationResult.kDataError
                    End Try
                End If
                extractCallback.SetOperationResult(result)
            Next
            Return 0
        End Function
    End Class

End Namespace

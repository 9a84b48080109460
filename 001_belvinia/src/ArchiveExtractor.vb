Imports Nomad.Archive.SevenZip
Imports System.IO
Namespace belvinia
''' <summary>
''' Provides functions to manipulate archive files using 7zip.dll in an easy way
''' </summary>
''' <remarks>Can handle .zip, .7z and .rar files needs 7z.dll x86 or x64 in the apps folder</remarks>
Public Class ArchiveExtractor
    Private SevenZip As SevenZipFormat
    Private Archive As IInArchive
    Private InStream As InStreamWrapper

    ''' <summary>
    ''' Initializes a new ArchiveExtractor
    ''' </summary>
    ''' <param name="ArchiveFileName">The path to the archive</param>
    Public Sub New(ByVal ArchiveFileName As String)
        ' 7z.dll is loaded from the application's startup folder, not the archive's folder.
        SevenZip = New SevenZipFormat(Path.Combine(Application.StartupPath, "7z.dll"))
        ' Lowercased so ".ZIP" or ".Rar" still match the checks below.
        Dim ext As String = Path.GetExtension(ArchiveFileName).ToLower
        Dim ftype As KnownSevenZipFormat

        If ext = ".zip" Then
            ftype = KnownSevenZipFormat.Zip
        ElseIf ext = ".rar" Then
            ftype = KnownSevenZipFormat.Rar
        ElseIf ext = ".7z" Then
            ftype = KnownSevenZipFormat.SevenZip
        End If

        Archive = SevenZip.CreateInArchive(SevenZipFormat.GetClassIdFromKnownFormat(ftype))
        InStream = New InStreamWrapper(File.OpenRead(ArchiveFileName))
        Try
            Archive.Open(InStream, 32768, Nothing) ' open the archive.
        Catch
            InStream.Dispose()
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Gets every file stored in archive
    ''' </summary>
    ''' <returns>An array with every file in archive.</returns>
    Public Function GetFiles() As String()
        ' An upper bound of -1 gives an empty array, so an archive with no items returns a
        ' zero-length array rather than Nothing.
        Dim files(-1) As String

        Dim num As Integer = Archive.GetNumberOfItems

        Dim filenamePropvar As New PropVariant()

        If num > 0 Then
            ' The upper bound is num - 1, so there are num slots: 3 items give indices 0 to 2.
            ReDim files(num - 1)
            For idx As Integer = 0 To num - 1
                Archive.GetProperty(idx, ItemPropId.kpidPath, filenamePropvar)
                ' Array position equals the archive item index, so a position from this array can
                ' be passed straight to Extract as FileNumber.
                files(idx) = CStr(filenamePropvar.GetObject())
            Next
        End If

        Return files
    End Function

    ''' <summary>
    ''' Gets a file stream from the archive.
    ''' </summary>
    ''' <param name="FileNumber">The number of the file in archive.</param>
    ''' <param name="outStream">The output stream where file content will be copied</param>
    Public Sub Extract(ByVal FileNumber As UInt32, ByRef outStream As Stream)
        Dim a = New ArchiveCallback(outStream, FileNumber)
        Dim extractindex() As UInt32

        ReDim extractindex(0)
        extractindex(0) = FileNumber

        ' One index with count 1, and 0 for test mode so the data is really extracted. The
        ' callback's GetStream and SetOperationResult run during this call.
        Archive.Extract(extractindex, 1, 0, a)
        a.Dispose()

    End Sub

    ''' <summary>
    ''' Closes the archive
    ''' </summary>
    Public Sub Close()
        Archive.Close()
        InStream.Dispose()
    End Sub

    ''' <summary>
    ''' Manages 7zip callbacks
    ''' </summary>
    Private Class ArchiveCallback
        Implements Nomad.Archive.SevenZip.IArchiveExtractCallback
        Private FileNumber As UInt32
        Private FileName As String
        Private FileStream As OutStreamWrapper
        Private myoutStream As Stream
        ''' <summary>
        ''' Initializes a new instance of a callback
        ''' </summary>
        ''' <param name="fileNumber">The index of the file to be extracted.</param>
        ''' <param name="fileName">The name of the file to extract</param>
        Public Sub New(ByRef outStream As Stream, ByVal fileNumber As UInt32, Optional ByVal fileName As String = Nothing)
            Me.FileNumber = fileNumber
            Me.FileName = fileName
            myoutStream = outStream
        End Sub
        Public Sub SetTotal(ByVal total As ULong) Implements Nomad.Archive.SevenZip.IArchiveExtractCallback.SetTotal

        End Sub

        Public Sub SetCompleted(ByRef completeValue As ULong) Implements Nomad.Archive.SevenZip.IArchiveExtractCallback.SetCompleted

        End Sub

        Public Function GetStream(ByVal index As UInt32, ByRef outStream As Nomad.Archive.SevenZip.ISequentialOutStream, ByVal askExtractMode As Nomad.Archive.SevenZip.AskMode) As Integer Implements Nomad.Archive.SevenZip.IArchiveExtractCallback.GetStream
            ' Only the requested item in real extract mode gets a stream; every other index gets
            ' Nothing, so no other item's data reaches outStream.
            If index = Me.FileNumber AndAlso askExtractMode = AskMode.kExtract Then
                FileStream = New OutStreamWrapper(myoutStream)
                outStream = FileStream
            Else
                outStream = Nothing
            End If
            Return 0
        End Function

        Public Sub PrepareOperation(ByVal askExtractMode As Nomad.Archive.SevenZip.AskMode) Implements Nomad.Archive.SevenZip.IArchiveExtractCallback.PrepareOperation

        End Sub

        ''' <summary>
        ''' This releases the wrapper around the caller's stream once the item finishes.
        ''' </summary>
        Public Sub SetOperationResult(ByVal resultEOperationResult As Nomad.Archive.SevenZip.OperationResult) Implements Nomad.Archive.SevenZip.IArchiveExtractCallback.SetOperationResult
            If Not IsNothing(FileStream) Then
                FileStream.Dispose()
            End If
        End Sub

        Sub Dispose()
            FileStream.Dispose()
        End Sub
    End Class
End Class
End Namespace

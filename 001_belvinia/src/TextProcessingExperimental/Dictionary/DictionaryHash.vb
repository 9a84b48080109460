' Builds a fingerprint of the active dictionary set so that a change to it can be detected. For
' each active file it writes the lower-cased path below the main dictionary folder, the file size
' and the last-write time into a memory stream, then hashes the stream with MD5 and returns the
' hash as hex.
Imports System.Security.Cryptography
Imports System.IO

Namespace belvinia.TextProcessingExperimental.Dictionary
    Public Class DictionaryHash
        Private Shared md5Hasher As Security.Cryptography.MD5
        Public Shared Function CalculateHash() As String

            Dim dicfiles As String = Settings.Dic.dicfiles
            Dim dicfilesPreprocess As String = Settings.Dic.dicfilesPreprocess
            Dim dicfilesPostprocess As String = Settings.Dic.dicfilesPostprocess

            Dim hash() As Byte

            Dim strm As New MemoryStream
            Dim w As New BinaryWriter(strm)
            ' The extra one skips the separator after the folder name, so only the part of each
            ' path below the main folder goes into the hash.
            Dim dicdirlen As Integer = Dictionary.DicConfig.DicFolder().Length + 1

            For Each ff As String In DicConfig.DicFiles(DicConfig.DicGroup.AllActive)
                Dim fi As New FileInfo(ff)
                If fi.Exists Then
                    w.Write(ff.ToLower.Substring(dicdirlen))
                    w.Write(fi.Length)
                    w.Write(fi.LastWriteTimeUtc.Ticks)
                End If
            Next

            If md5Hasher Is Nothing Then md5Hasher = MD5.Create
            ' The writer leaves the stream at its end, so it is rewound before hashing.
            strm.Seek(0, SeekOrigin.Begin)
            hash = md5Hasher.ComputeHash(strm)
            w.Close()
            strm.Close()

            Return ByteArrayToHEX.convert(hash)
        End Function
    End Class
End Namespace

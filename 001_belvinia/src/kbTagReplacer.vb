Imports System.Text
Imports System.Text.RegularExpressions

Namespace belvinia
''' <summary>
''' Fills the %x% tags of the name patterns, encoder arguments, audio tags and announcements
''' from a project and one of its blocks:
''' %a% author, %T% book title, %t% block title, %s% series, %sn% number in the series,
''' %n% block number, %nn% block number with leading zeros, %N% block count, %p% part number and
''' %P% part count (only for a block split into parts), %f% output file, %img% cover thumbnail,
''' %dd% %mm% %yy% today's date, %xr% %xc% %xb% sample rate, channels, bits.
''' A part in angle brackets that holds tags is dropped when one of its tags is empty, so
''' "%t%&lt; (часть %p% из &lt;%P%&gt;)&gt;" gives "Глава" for a whole block and
''' "Глава (часть 2 из 3)" for a part. Other %…% markers stay as they are.
''' </summary>
Friend Class kbTagReplacer
    Private Shared ReadOnly TagRx As New Regex("%(a|T|t|s|sn|n|nn|N|p|P|f|img|dd|mm|yy|xr|xc|xb)%")

    Private proj As kbProject
    Private translit As Boolean
    Public Property Blockindex As Integer
    Public Property FMT As kbTextToSpeech.kbTTSFMT
    Public Property FileName As String = ""
    Public Property ThumbnailFilename As String = ""
    ''' <summary>
    ''' For command lines: double quotes inside values are written as \".
    ''' </summary>
    Public Property EscapeChars As Boolean = False

    Public Sub New(ByVal Project As kbProject, ByVal Blockindex As Integer, ByVal FMT As kbTextToSpeech.kbTTSFMT, ByVal Translit As Boolean)
        proj = Project
        Me.Blockindex = Blockindex
        Me.FMT = FMT
        translit = Translit
    End Sub

    ''' <summary>
    ''' ForPath makes each value a valid file name (transliterated when the replacer was made
    ''' with Translit), so a title with "\" or ":" does not add folders.
    ''' </summary>
    Public Function ReplaceTags(ByVal s As String, Optional ByVal ForPath As Boolean = False) As String
        If String.IsNullOrEmpty(s) Then Return s
        Dim empty As Boolean
        Return Expand(s, 0, False, ForPath, empty)
    End Function

    Private Function Expand(ByVal s As String, ByRef pos As Integer, ByVal nested As Boolean, ByVal ForPath As Boolean, ByRef hasEmpty As Boolean) As String
        Dim sb As New StringBuilder
        While pos < s.Length
            Dim c As Char = s(pos)
            If c = "<"c Then
                Dim cl As Integer = FindClose(s, pos)
                If cl > 0 AndAlso TagRx.IsMatch(s.Substring(pos, cl - pos)) Then
                    pos += 1
                    Dim innerEmpty As Boolean = False
                    Dim t As String = Expand(s, pos, True, ForPath, innerEmpty)
                    If innerEmpty Then hasEmpty = True Else sb.Append(t)
                    Continue While
                End If
            ElseIf c = ">"c AndAlso nested Then
                pos += 1
                Return sb.ToString
            ElseIf c = "%"c Then
                Dim m As Match = TagRx.Match(s, pos)
                If m.Success AndAlso m.Index = pos Then
                    Dim v As String = TagValue(m.Groups(1).Value, ForPath)
                    If String.IsNullOrEmpty(v) Then hasEmpty = True Else sb.Append(v)
                    pos += m.Length
                    Continue While
                End If
            End If
            sb.Append(c)
            pos += 1
        End While
        Return sb.ToString
    End Function

    Private Shared Function FindClose(ByVal s As String, ByVal pos As Integer) As Integer
        Dim depth As Integer = 0
        For i As Integer = pos To s.Length - 1
            If s(i) = "<"c Then
                depth += 1
            ElseIf s(i) = ">"c Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return -1
    End Function

    Private Function TagValue(ByVal tag As String, ByVal ForPath As Boolean) As String
        Dim blk As kbProject.kbProjectBlock = Nothing
        If proj IsNot Nothing AndAlso Blockindex >= 0 AndAlso Blockindex < proj.Blocks.Count Then blk = proj.Blocks(Blockindex)
        Dim v As String = ""
        Select Case tag
            Case "a" : If proj IsNot Nothing Then v = proj.Info.Author
            Case "T" : If proj IsNot Nothing Then v = proj.Info.Name
            Case "s" : If proj IsNot Nothing Then v = proj.Info.Sequence
            Case "sn" : If proj IsNot Nothing AndAlso proj.Info.SequenceIndex > 0 Then v = CStr(proj.Info.SequenceIndex)
            Case "t" : If blk IsNot Nothing Then v = blk.Name
            Case "n" : If blk IsNot Nothing Then v = CStr(Blockindex + 1)
            Case "nn" : If blk IsNot Nothing Then v = ZeroAlignToMax(Blockindex + 1, proj.Blocks.Count)
            Case "N" : If proj IsNot Nothing Then v = CStr(proj.Blocks.Count)
            Case "p" : If blk IsNot Nothing AndAlso blk.SubCount > 1 Then v = CStr(blk.SubIndex)
            Case "P" : If blk IsNot Nothing AndAlso blk.SubCount > 1 Then v = CStr(blk.SubCount)
            Case "f" : v = FileName
            Case "img" : v = ThumbnailFilename
            Case "dd" : v = Now.ToString("dd")
            Case "mm" : v = Now.ToString("MM")
            Case "yy" : v = Now.ToString("yy")
            Case "xr" : If FMT IsNot Nothing Then v = CStr(FMT.Hz)
            Case "xc" : If FMT IsNot Nothing Then v = CStr(FMT.Ch)
            Case "xb" : If FMT IsNot Nothing Then v = CStr(FMT.Bt)
        End Select
        If String.IsNullOrEmpty(v) Then Return ""
        If ForPath Then
            If translit Then v = kbStringFunctions.Translit(v)
            v = validFileName(v)
        End If
        If EscapeChars Then v = v.Replace("""", "\""")
        Return v
    End Function
End Class
End Namespace

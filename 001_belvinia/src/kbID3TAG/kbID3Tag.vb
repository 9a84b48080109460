' Builds ID3 metadata for audio files in two forms: a fixed 128-byte version 1 record and a
' version 2 tag made of frames. id3tag passes each property it is given to its inner v1 and v2
' tags, and it can be filled from one string of ChrW(31)-separated fields. Id3V2tag writes a
' header with a zero size, then a frame for each non-empty field, an optional picture and zero
' padding, and then patches the size in. WriteID3V1 and WriteID3V2 write at the stream's current
' position and do not consult the Enable or UseCover flags.
Option Strict On
Imports System.IO

Namespace belvinia.kbID3TAG
    Friend Class id3tag
        Public UseCover As Boolean = True
        Public EnableID3V1 As Boolean = True, EnableID3V2 As Boolean = True
        Public v1 As New Id3v1tag
        Public v2 As New Id3V2tag
#Region "Methods"
        Sub New()
        End Sub
        ''' <summary>
        ''' Expects at least ten fields, in this order: v1 switch, v1 encoding, v2 switch,
        ''' sub-version, v2 encoding, cover switch, title, artist, album, track. Extra fields are
        ''' ignored, and fewer than ten leave the defaults. CBool throws on text that is not a
        ''' boolean or a number, and CByte throws on values above 255.
        ''' </summary>
        Sub New(ByVal TagString As String)
            Dim q As New Queue(Of String)(Split(TagString, ChrW(31)))
            If q.Count < 10 Then Return
            EnableID3V1 = CBool(q.Dequeue)
            v1.TextEncoding = CInt(q.Dequeue)
            EnableID3V2 = CBool(q.Dequeue)
            ' Values are not range-checked here: the setter turns 2 or 5 into 2.3, while an
            ' encoding such as 9 is accepted and later reaches WriteField's last branch.
            v2.TagSubVersion = CType(CByte(q.Dequeue), Id3V2tag.ID3V2SubVersion)
            v2.TextEncoding = CType(CByte(q.Dequeue), Id3V2tag.TagEncoding)
            UseCover = CBool(q.Dequeue)
            Title = q.Dequeue
            Artist = q.Dequeue
            Album = q.Dequeue
            Track = q.Dequeue
        End Sub
        Public WriteOnly Property Title() As String
            Set(ByVal value As String)
                v1.Title = value
                v2.Title = value
            End Set
        End Property
        Public WriteOnly Property Artist() As String
            Set(ByVal value As String)
                v1.Artist = value
                v2.Artist = value
            End Set
        End Property
        Public WriteOnly Property Album() As String
            Set(ByVal value As String)
                v1.Album = value
                v2.Album = value
            End Set
        End Property
        Public WriteOnly Property Track() As String
            Set(ByVal value As String)
                ' v1 keeps only a number. Val reads the leading digits, so 7/12 gives 7, 300 is
                ' capped at 255, and empty text or text like A1 gives 0. v2 keeps the string as
                ' given.
                If Not String.IsNullOrEmpty(value) AndAlso Char.IsDigit(value(0)) Then
                    v1.TrackNumber = CByte(Math.Min(Fix(Val(value)), 255))
                Else
                    v1.TrackNumber = 0
                End If
                v2.TrackNumber = value
            End Set
        End Property
        Public WriteOnly Property Comment() As String
            Set(ByVal value As String)
                v2.Comment = value
                ' v1 has a single comment slot, which both setters rebuild as URL, line feed,
                ' comment, so the order of the two calls does not matter. URL x with comment hi
                ' gives x, a line feed and hi, later cut to 28 characters.
                v1.Comment = v2.URL & vbLf & value
            End Set
        End Property
        Public WriteOnly Property URL() As String
            Set(ByVal value As String)
                v2.URL = value
                v1.Comment = value & vbLf & v2.Comment
            End Set
        End Property
        Public WriteOnly Property Cover() As MemoryImage
            Set(ByVal value As MemoryImage)
                v2.Cover = value
            End Set
        End Property
        Public WriteOnly Property Year() As String
            Set(ByVal value As String)
                ' v1 keeps only the first four characters when its bytes are built.
                v1.Year = value
                v2.Year = value
            End Set
        End Property
        Public WriteOnly Property Genre() As String
            Set(ByVal value As String)
                v2.Genre = value
            End Set
        End Property
        Public Sub WriteID3V1(ByRef Stream As IO.Stream)
            v1.WriteTo(Stream)
        End Sub
        Public Sub WriteID3V2(ByRef Stream As IO.Stream)
            v2.WriteTo(Stream)
        End Sub
#End Region
    End Class

    Friend Class Id3v1tag
        Public Artist As String = "", Title As String = "", Album As String = "", Year As String = "", Comment As String = ""
        Public Genre As Id3v1_genre, TrackNumber As Byte
        ''' <summary>
        ''' Code page 1251 is single-byte, so each character takes one byte and the character limits
        ''' in GetBytes equal the slot widths.
        ''' </summary>
        Private enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Public Enum Id3v1_genre As Byte
            Blues = 0 : Classic_Rock = 1 : Country = 2 : Dance = 3 : Disco = 4 : Funk = 5 : Grunge = 6 : Hip_Hop = 7 : Jazz = 8 : Metal = 9
            New_Age = 10 : Oldies = 11 : Other = 12 : Pop = 13 : R_B = 14 : Rap = 15 : Reggae = 16 : Rock = 17 : Techno = 18 : Industrial = 19
            Alternative = 20 : Ska = 21 : Death_Metal = 22 : Pranks = 23 : Soundtrack = 24 : Euro_Techno = 25 : Ambient = 26 : Trip_Hop = 27 : Vocal = 28 : Jazz_Funk = 29
            Fusion = 30 : Trance = 31 : Classical = 32 : Instrumental = 33 : Acid = 34 : House = 35 : Game = 36 : Sound_Clip = 37 : Gospel = 38 : Noise = 39
            AlternRock = 40 : Bass = 41 : Soul = 42 : Punk = 43 : Space = 44 : Meditative = 45 : Instrumental_Pop = 46 : Instrumental_Rock = 47 : Ethnic = 48 : Gothic = 49
            Darkwave = 50 : Techno_Industrial = 51 : Electronic = 52 : Pop_Folk = 53 : Eurodance = 54 : Dream = 55 : Southern_Rock = 56 : Comedy = 57 : Cult = 58 : Gangsta = 59
            Top_40 = 60 : Christian_Rap = 61 : Pop_Funk = 62 : Jungle = 63 : Native_American = 64 : Cabaret = 65 : New_Wave = 66 : Psychadelic = 67 : Rave = 68 : Showtunes = 69
            Trailer = 70 : Lo_Fi = 71 : Tribal = 72 : Acid_Punk = 73 : Acid_Jazz = 74 : Polka = 75 : Retro = 76 : Musical = 77 : Rock___Roll = 78 : Hard_Rock = 79
            Folk = 80 : Folk_Rock = 81 : National_Folk = 82 : Swing = 83 : Fast_Fusion = 84 : Bebob = 85 : Latin = 86 : Revival = 87 : Celtic = 88 : Bluegrass = 89
            Avantgarde = 90 : Gothic_Rock = 91 : Progressive_Rock = 92 : Psychedelic_Rock = 93 : Symphonic_Rock = 94 : Slow_Rock = 95 : Big_Band = 96 : Chorus = 97 : Easy_Listening = 98 : Acoustic = 99
            Humour = 100 : Speech = 101 : Chanson = 102 : Opera = 103 : Chamber_Music = 104 : Sonata = 105 : Symphony = 106 : Booty_Bass = 107 : Primus = 108 : Porn_Groove = 109
            Satire = 110 : Slow_Jam = 111 : Club = 112 : Tango = 113 : Samba = 114 : Folklore = 115 : Ballad = 116 : Power_Ballad = 117 : Rhythmic_Soul = 118 : Freestyle = 119
            Duet = 120 : Punk_Rock = 121 : Drum_Solo = 122 : A_capella = 123 : Euro_House = 124 : Dance_Hall = 125
        End Enum
        Public Sub WriteTo(ByRef Stream As IO.Stream)
            Stream.Write(GetBytes, 0, 128)
        End Sub
        ''' <summary>
        ''' Fills a zero-filled 128-byte array that the MemoryStream wraps: identifier at 0, title
        ''' at 3, artist at 33, album at 63, year at 93, comment at 97, a zero at 125, track at 126
        ''' and genre at 127. Each Seek skips the unused tail of the previous slot, so a 5-character
        ''' title leaves 25 zero bytes.
        ''' </summary>
        Public ReadOnly Property GetBytes() As Byte()
            Get
                Dim arr(127) As Byte, MS As New IO.MemoryStream(arr), sw As New IO.BinaryWriter(MS, enc)
                sw.Write(New Char() {"T"c, "A"c, "G"c})
                sw.Write(Title.ToCharArray(0, Math.Min(Title.Length, 30)))
                sw.Seek(33, SeekOrigin.Begin)
                sw.Write(Artist.ToCharArray(0, Math.Min(Artist.Length, 30)))
                sw.Seek(63, SeekOrigin.Begin)
                sw.Write(Album.ToCharArray(0, Math.Min(Album.Length, 30)))
                sw.Seek(93, SeekOrigin.Begin)
                sw.Write(Year.ToCharArray(0, Math.Min(Year.Length, 4)))
                sw.Seek(97, SeekOrigin.Begin)
                sw.Write(Comment.ToCharArray(0, Math.Min(Comment.Length, 28)))
                sw.Seek(125, SeekOrigin.Begin)
                ' The zero ends the 28-byte comment slot, leaving room for the track byte.
                sw.Write(New Byte() {0, TrackNumber, Genre}) '<Genre>
                sw.Close() : MS.Close()
                Return arr
            End Get
        End Property
        Public WriteOnly Property TextEncoding() As Integer

            Set(ByVal value As Integer)
            End Set
        End Property
    End Class



    Friend Class Id3V2tag

#Region "Subtypes"
        ''' <summary>
        ''' Written as the header's major version byte. It also picks the frame size format: plain
        ''' big-endian for 2.3, synchsafe for 2.4.
        ''' </summary>
        Public Enum ID3V2SubVersion As Byte
            ID3V2_3 = 3
            ID3V2_4 = 4
        End Enum
        ''' <summary>
        ''' The leading encoding byte of a frame; ISO text is encoded with code page 1251.
        ''' </summary>
        Public Enum TagEncoding As Byte
            ISO = 0
            UNICODE = 1
            UNICODE_BE = 2
            UTF8 = 3
        End Enum
#End Region
#Region "Props"
        Private _TextEncoding As TagEncoding = TagEncoding.ISO, _TagSubVersion As ID3V2SubVersion = ID3V2SubVersion.ID3V2_3
        Public Artist As String = "", Title As String = "", Album As String = "", Year As String = "", Comment As String = "", TrackNumber As String, URL As String = "", Genre As String = ""
        Public Property TextEncoding() As TagEncoding
            Get
                Return _TextEncoding
            End Get
            Set(ByVal value As TagEncoding)
                _TextEncoding = value
            End Set
        End Property
        Public Property TagSubVersion() As ID3V2SubVersion
            Get
                Return _TagSubVersion
            End Get
            Set(ByVal value As ID3V2SubVersion)
                ' Anything outside 3 to 4 becomes 2.3, so only those two values ever reach the
                ' output.
                If value > ID3V2SubVersion.ID3V2_4 Or value < ID3V2SubVersion.ID3V2_3 Then
                    _TagSubVersion = ID3V2SubVersion.ID3V2_3
                Else
                    _TagSubVersion = value
                End If
            End Set
        End Property
        Public Cover As MemoryImage '* reference
#End Region
#Region "IO"
        Public Sub WriteTo(ByRef Stream As IO.Stream)
            Dim data() As Byte = GetBytes
            Stream.Write(data, 0, data.Length)
        End Sub
        ''' <summary>
        ''' Frames follow the header in a fixed order, then 4096 zero bytes of padding if a picture
        ''' was written or 512 if not. Track, year and link frames always use ISO, whatever
        ''' TextEncoding says.
        ''' </summary>
        Public ReadOnly Property GetBytes() As Byte()
            Get
                Dim MS As New IO.MemoryStream, bw As New IO.BinaryWriter(MS)
                ' Three identifier bytes, the major version, a zero revision and zero flags, then
                ' four size bytes that are patched below.
                bw.Write(New Byte() {73, 68, 51, CByte(TagSubVersion), 0, 0, 0, 0, 0, 0})
                WriteField(bw, "TIT2", Title, TextEncoding)
                WriteField(bw, "TRCK", TrackNumber, TagEncoding.ISO)
                WriteField(bw, "TPE1", Artist, TextEncoding)
                WriteField(bw, "TALB", Album, TextEncoding)
                WriteField(bw, "TYER", Year, TagEncoding.ISO)
                WriteField(bw, "TCON", Genre, TextEncoding)
                WriteField(bw, "WXXX", URL, TagEncoding.ISO)
                WriteField(bw, "COMM", Comment, TextEncoding)
                If WriteCover(bw) Then
                    Dim tmp(4095) As Byte ' padding
                    bw.Write(tmp)
                Else
                    Dim tmp(511) As Byte ' padding
                    bw.Write(tmp)
                End If
                ' Position is read before seeking back, so it is the end of the padding. The tag
                ' size leaves out the 10-byte header.
                Dim TagData() As Byte = taglen(CInt(MS.Position) - 10)
                ' Offset 6 holds the four size bytes. For example, 30 bytes of frames plus 512 of
                ' padding end at 552, so a size of 542 is stored as 0, 0, 4, 30.
                bw.Seek(6, SeekOrigin.Begin)
                bw.Write(TagData)
                bw.Close()
                Return MS.ToArray
            End Get
        End Property
        ''' <summary>
        ''' Splits l into four 7-bit groups, highest first, so no byte has its top bit set: 1000
        ''' gives 0, 0, 7, 104, since 7 times 128 plus 104 is 1000. From 2^28 the first byte needs
        ''' more than seven bits, and from 2^29, or below zero, CByte throws.
        ''' </summary>
        Public Shared Function taglen(ByVal l As Integer) As Byte()
            Dim res(3) As Byte, n As Integer = l
            res(0) = CByte(Math.DivRem(n, 2097152, n))
            res(1) = CByte(Math.DivRem(n, 16384, n))
            res(2) = CByte(Math.DivRem(n, 128, n))
            res(3) = CByte(n)
            Return res
        End Function
        ''' <summary>
        ''' Adds a picture frame only for a non-empty cover; the True result selects the larger
        ''' padding. After the frame header come encoding byte 0, the MIME text image/jpg, its zero
        ''' terminator, a picture-type byte of 3, an empty description's terminator, and then the
        ''' raw image.
        ''' </summary>
        Private Function WriteCover(ByRef bw As BinaryWriter) As Boolean
            If Cover Is Nothing OrElse Cover.IsEmpty Then Return False
            bw.Write(System.Text.Encoding.ASCII.GetBytes(New Char() {"A"c, "P"c, "I"c, "C"c}))
            Dim spos As Integer = CInt(bw.BaseStream.Position) 'saving position of frame length field
            bw.Write(New Byte() {0, 0, 0, 0, 0, 0, 0}) ' writing empty frame header + separator for further jump
            bw.Write(System.Text.Encoding.ASCII.GetBytes(New Char() {"i"c, "m"c, "a"c, "g"c, "e"c, "/"c, "j"c, "p"c, "g"c}))
            bw.Write(New Byte() {0, 3, 0})
            ' Rewinding first copies the whole image no matter what was read before, and rewinding
            ' afterwards leaves it ready for the next GetBytes call.
            Cover.MemoryStream.Seek(0, SeekOrigin.Begin)
            Cover.MemoryStream.CopyTo(bw.BaseStream)
            Cover.MemoryStream.Seek(0, SeekOrigin.Begin)
            ' Counts the bytes after the size and flags: a 1000-byte image gives 1 + 9 + 3 + 1000
            ' = 1013.
            Dim frameLen As UInteger = CUInt(bw.BaseStream.Position - spos - 6)
            bw.BaseStream.Position = spos
            Dim l() As Byte = BitConverter.GetBytes(frameLen) ' Frame length
            ' BitConverter gives little-endian bytes on usual platforms, and the frame size is
            ' stored big-endian; version 2.4 stores it synchsafe, as the tag size.
            Array.Reverse(l)
            If TagSubVersion = ID3V2SubVersion.ID3V2_4 Then l = taglen(CInt(frameLen))
            bw.Write(l)
            ' Returns to the end so the next frame or the padding follows this one.
            bw.BaseStream.Seek(0, SeekOrigin.End)
            Return True
        End Function
        ''' <summary>
        ''' Writes the ID, six placeholder bytes for size and flags, the encoding byte, then the
        ''' text with a terminator sized for that encoding, and back-patches the size as WriteCover
        ''' does. Empty or Nothing values write no frame.
        ''' </summary>
        Private Sub WriteField(ByRef bw As BinaryWriter, ByVal FieldName As String, ByVal FieldVal As String, ByVal enc As TagEncoding)
            If String.IsNullOrEmpty(FieldVal) Then Return
            bw.Write(System.Text.Encoding.ASCII.GetBytes(FieldName.ToCharArray))
            Dim spos As Integer = CInt(bw.BaseStream.Position) 'saving position of frame length field
            bw.Write(New Byte() {0, 0, 0, 0, 0, 0})
            If enc = TagEncoding.ISO Then
                bw.Write(New Byte() {0})
                ' Comment frames carry a three-letter language code after the encoding byte. Comment
                ' and link frames then hold an empty description ahead of the text.
                If FieldName = "COMM" Then bw.Write(System.Text.Encoding.ASCII.GetBytes(New Char() {"e"c, "n"c, "g"c}))
                If FieldName = "COMM" OrElse FieldName = "WXXX" Then bw.Write(New Byte() {0})
                bw.Write(System.Text.Encoding.GetEncoding(1251).GetBytes(FieldVal.ToCharArray))
                bw.Write(New Byte() {0})
            ElseIf enc = TagEncoding.UNICODE Then
                bw.Write(New Byte() {1})
                If FieldName = "COMM" Then bw.Write(System.Text.Encoding.ASCII.GetBytes(New Char() {"e"c, "n"c, "g"c}))
                ' Each UTF-16 string starts with the mark 255, 254, which matches the
                ' little-endian bytes of Encoding.Unicode. A comment's empty description is that
                ' mark plus a two-zero terminator.
                If FieldName = "COMM" Then bw.Write(New Byte() {255, 254, 0, 0})
                bw.Write(New Byte() {255, 254})
                bw.Write(System.Text.Encoding.Unicode.GetBytes(FieldVal.ToCharArray))
                bw.Write(New Byte() {0, 0})
            ElseIf enc = TagEncoding.UNICODE_BE Then
                bw.Write(New Byte() {2})
                If FieldName = "COMM" Then bw.Write(System.Text.Encoding.ASCII.GetBytes(New Char() {"e"c, "n"c, "g"c}))
                ' Big-endian text has no leading mark, so the empty description is just two zeros.
                If FieldName = "COMM" Then bw.Write(New Byte() {0, 0})
                bw.Write(System.Text.Encoding.BigEndianUnicode.GetBytes(FieldVal.ToCharArray))
                bw.Write(New Byte() {0, 0})
            ElseIf enc = TagEncoding.UTF8 Then
                bw.Write(New Byte() {3})
                If FieldName = "COMM" Then bw.Write(System.Text.Encoding.ASCII.GetBytes(New Char() {"e"c, "n"c, "g"c}))
                If FieldName = "COMM" Then bw.Write(New Byte() {0})
                bw.Write(System.Text.Encoding.UTF8.GetBytes(FieldVal.ToCharArray))
                bw.Write(New Byte() {0})
            Else
                ' Reached for an encoding outside the enum, which the string constructor lets
                ' through. Frames written here come out the same as in the ISO branch.
                bw.Write(New Byte() {0})
                If FieldName = "COMM" Then bw.Write(System.Text.Encoding.ASCII.GetBytes(New Char() {"e"c, "n"c, "g"c}))
                If FieldName = "COMM" Then bw.Write(New Byte() {0})
                bw.Write(System.Text.Encoding.GetEncoding(1251).GetBytes(FieldVal.ToCharArray))
                bw.Write(New Byte() {0})
            End If
            ' TIT2 holding Hi in ISO gives 1 + 2 + 1 = 4, stored as 0, 0, 0, 4. The two size
            ' formats differ from 128 up, so 200 is 0, 0, 0, 200 in 2.3 but 0, 0, 1, 72 in 2.4.
            Dim frameLen As UInteger = CUInt(bw.BaseStream.Position - spos - 6)
            bw.BaseStream.Position = spos
            Dim l() As Byte = BitConverter.GetBytes(frameLen) ' Frame length
            Array.Reverse(l)
            If TagSubVersion = ID3V2SubVersion.ID3V2_4 Then l = taglen(CInt(frameLen))
            bw.Write(l)
            bw.BaseStream.Seek(0, SeekOrigin.End)
        End Sub
#End Region
    End Class
End Namespace

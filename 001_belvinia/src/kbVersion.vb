' Packs a build date and a per-day build number into the 16-bit revision field of System.Version,
' and unpacks it when a version is parsed.
Namespace belvinia
Public Class kbVersion
    Public Shared Function EncodeRevision(ByVal Y As Integer, ByVal M As Integer, ByVal D As Integer, ByVal B As Integer) As UInt16
        If Y >= 2015 Then Y -= 2015
        ' Years since 2015 times 4096, month times 256, day times 8, plus build, so build must be
        ' 0 to 7; 2017-03-05 build 2 gives 8192+768+40+2=9002.
        Return CUShort(Y * 4096 + M * 256 + D * 8 + B)
    End Function
    Public Shared Sub DecodeRevision(ByVal Rev As Integer, ByRef Y As Integer, ByRef M As Integer, ByRef D As Integer, ByRef B As Integer)
        ' Each DivRem takes the highest field and leaves the remainder in Rev: 9002 gives 2, 3, 5,
        ' 2 and year 2017.
        Y = Math.DivRem(Rev, 4096, Rev)
        M = Math.DivRem(Rev, 256, Rev)
        D = Math.DivRem(Rev, 8, Rev)
        B = Rev
        Y += 2015
    End Sub
    Public Property Major As Integer = 2
    Public Property Minor As Integer
    Public Property Build As Integer
    Public Function GetVersion() As Version
        Return New Version(Major, Minor, Build, kbVersion.EncodeRevision(Year, Month, Day, DayBuild))
    End Function
    Public Property Year As Integer
    Public Property Month As Integer
    Public Property Day As Integer
    Public Property DayBuild As Integer
    Public Sub New(Version As Version)
        Me.Major = Version.Major
        Me.Minor = Version.Minor
        Me.Build = Version.Build
        kbVersion.DecodeRevision(Version.Revision, Year, Month, Day, DayBuild)
    End Sub
    Public Sub New(VersionString As String)
        Dim V = New Version(VersionString)
        Me.Major = V.Major
        Me.Minor = V.Minor
        Me.Build = V.Build
        kbVersion.DecodeRevision(V.Revision, Year, Month, Day, DayBuild)
    End Sub
End Class
End Namespace

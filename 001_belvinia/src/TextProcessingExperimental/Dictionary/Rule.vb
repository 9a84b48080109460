' Holds the parsed form of one dictionary rule as public fields, with no behaviour of its own.
Imports System.Text.RegularExpressions

Namespace belvinia.TextProcessingExperimental.Dictionary
    Public Class Rule
        Public Pattern As String
        Public RegExPattern As Regex
        Public Result As String
        Public RegExOpt As RegexOptions
        Public order As Integer
        Public dicfile As String

        Public rawPattern As String
        Public IsNumeric As Boolean
        Public MatchOffset As Integer
        Public MatchLenOffset As Integer
        ''' <summary>
        ''' RuleCollection refuses a rule whose Err is set unless AllowErrors is on, and uses
        ''' rawPattern for its duplicate checks.
        ''' </summary>
        Public Err As Exception

        Public Optimized As Boolean
        Public IgnoreCase As Boolean = True
    End Class
End Namespace

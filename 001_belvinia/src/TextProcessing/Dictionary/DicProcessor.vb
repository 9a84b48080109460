' Finds dictionary replacements for whole words of a draft, lets a rule be located in the
' dictionary editor, and fingerprints the active dictionary files. DicProcessorOptimized scans the
' draft's text word by word. It looks each word up in two keyed rule sets, one case-sensitive and
' one case-insensitive. For each hit it adds a replacement token at the word's position rather
' than changing the text. Rule holds a pattern, its replacement and parsing metadata, and runs its
' regex through a kept Regex object or the static Regex methods. DictionaryHash reduces the names,
' sizes and write times of the active dictionary files to one MD5 hex string.
Imports System.Text

Namespace belvinia.TextProcessing.Dictionary
Class DicProcessorOptimized : Inherits Plugins.DraftProcessorBase

    ''' <summary>
    ''' Word-keyed lookups for rules whose pattern is a single plain word; the True argument gives a
    ''' comparer that ignores case, False one that does not.
    ''' </summary>
    Friend OptimizedIgnoreCase As New OptimizedRuleCollection(True)
    Friend OptimizedCaseSensitive As New OptimizedRuleCollection(False)

    ''' <summary>
    ''' The lazy \w+? is held to whole words by the two \b anchors, so each match is one full run of
    ''' word characters. Being Overridable lets a subclass change what counts as a word.
    ''' </summary>
    Protected Overridable Property rxWord As New RegularExpressions.Regex("\b\w+?\b")

    Public Overrides Sub Process(Processing As Draft)
        ' When both lookups are empty, the scan and the log entry are skipped entirely.
        If OptimizedCaseSensitive.Count > 0 Or OptimizedIgnoreCase.Count > 0 Then
            kbLog.Add("dic optimized...", True, 0)
            For Each m As RegularExpressions.Match In rxWord.Matches(Processing.Text)
                Dim r As Rule = Nothing
                ' OrElse short-circuits, so a case-sensitive entry wins over a case-insensitive
                ' one for the same word. For example, if both sets hold a rule for "Apple", only
                ' the case-sensitive rule's result is used.
                If OptimizedCaseSensitive.TryGetValue(m.Value, r) OrElse
                   OptimizedIgnoreCase.TryGetValue(m.Value, r) Then
                    ' The text itself is not altered here; the token records the original word,
                    ' its replacement, the rule and the word's character index in Processing.Text.
                    Processing.Add(New Token.DicReplace With {
                            .OriginalString = m.Value,
                            .ReplacementString = r.Result,
                            .Rule = r,
                            .Index = m.Index
                        })
                End If

            Next
            kbLog.Update("ok", 0)
        End If
    End Sub


End Class

''' <summary>
''' One dictionary entry as built by RuleParser: Pattern is the regex text actually run, rawPattern
''' is the line's left side as written, Result is the replacement, and Err is set when the rule
''' could not be built.
''' </summary>
Public Class Rule
    Public Pattern As String
    Public Result As String
    Friend PatternRegEx As RegularExpressions.Regex
    Friend RegExOptions As RegularExpressions.RegexOptions
    Public Preference As Integer
    Public DicFile As String
    Friend rawPattern As String
    Public IsNumeric As Boolean
    ''' <summary>
    ''' Set only for narrowed multi-word rules: how many characters at the start of a match, and in
    ''' total, lie outside the part that changes (see RuleParser.ConstructRule).
    ''' </summary>
    Friend IndexOffset, LengthOffset As Integer
    Friend Err As Exception
    Public Optimized As Boolean
    Public IgnoreCase As Boolean = True

    ''' <summary>
    ''' Uses the prebuilt Regex when RuleParser kept one (RegCache on), otherwise the static Regex
    ''' method with Pattern and RegExOptions; both paths give the same matches.
    ''' </summary>
    Public Function Matches(ByVal input As String) As RegularExpressions.MatchCollection
        If PatternRegEx Is Nothing Then
            Return RegularExpressions.Regex.Matches(input, Pattern, RegExOptions)
        Else
            Return PatternRegEx.Matches(input)
        End If
    End Function

    ''' <summary>
    ''' The replacement is passed to Regex.Replace as is, so substitutions such as $1 or $&amp; in a
    ''' rule's result are expanded.
    ''' </summary>
    Public Function Replace(ByVal input As String, ByVal replacement As String) As String
        If PatternRegEx Is Nothing Then
            Return RegularExpressions.Regex.Replace(input, Pattern, replacement, RegExOptions)
        Else
            Return PatternRegEx.Replace(input, replacement)
        End If
    End Function

    Public Function IsMatch(ByVal input As String) As Boolean
        If PatternRegEx Is Nothing Then
            Return RegularExpressions.Regex.IsMatch(input, Pattern, RegExOptions)
        Else
            Return PatternRegEx.IsMatch(input)
        End If
    End Function

    ''' <summary>
    ''' Opens the dictionary editor on this rule's file and selects the entry whose raw pattern
    ''' equals rawPattern. The work runs through MainWindowSync.Invoke because it touches form
    ''' controls.
    ''' </summary>
    Public Sub ShowInEditor()
        MainWindowSync.Invoke(Sub()
                                  If Not frmDiced.Visible Then
                                      frmDiced.Show()
                                      frmDiced.BringToFront()
                                  End If
                                  ' DicFile is a full path under the Dic folder; cutting that
                                  ' folder's length plus one separator gives the relative name
                                  ' that the combo lists. If no entry matches exactly,
                                  ' FindStringExact returns -1 and the assignment clears the
                                  ' selection.
                                  Dim DicFileRelative As String = Me.DicFile.Substring(kbDataFolder.appPath("Dic").Length + 1)
                                  Dim DicIndex As Integer = frmDiced.comboDic.FindStringExact(DicFileRelative)
                                  frmDiced.comboDic.SelectedIndex = DicIndex
                                  ' Clearing the filter before the search makes every entry
                                  ' visible, so an index found below points to the matching row.
                                  frmDiced.filterText.Text = ""
                                  frmDiced.FilterList()


                                  If frmDiced.dicList.Visible Then
                                      ' Relies on dicEdB and dicList.Items being in the same
                                      ' order, since index x is used for both.
                                      For x As Integer = 0 To frmDiced.dicEdB.Count - 1
                                          If frmDiced.dicEdB(x).rawPatternString = rawPattern Then

                                              frmDiced.dicList.Items(x).Selected = True
                                              frmDiced.dicList.Items(x).EnsureVisible()
                                              frmDiced.Activate()
                                              Exit For
                                          End If
                                      Next
                                  ElseIf frmDiced.DicTb.Visible Then
                                      Dim row As frmDiced.ruleElement
                                      ' In the text view each line is parsed again, and comment or
                                      ' unparsable lines are skipped. The selection starts at
                                      ' column 0 of the found line and spans the raw pattern,
                                      ' which is that line's left side.
                                      For x As Integer = 0 To frmDiced.DicTb.LinesCount - 1
                                          row = frmDiced.ruleElement.Parse(frmDiced.DicTb.Lines(x))
                                          If row IsNot Nothing AndAlso
                                             Not row.IsComment AndAlso
                                             row.rawPatternString = rawPattern Then
                                              frmDiced.DicTb.Selection.Start = New FastColoredTextBoxNS.Place(0, x)
                                              frmDiced.DicTb.SelectionLength = rawPattern.Length
                                              frmDiced.DicTb.DoSelectionVisible()
                                              frmDiced.Activate()
                                              Exit For

                                          End If
                                      Next
                                  End If

                              End Sub)

    End Sub
End Class

Class DictionaryHash
    Private Shared md5 As Security.Cryptography.MD5

    ''' <summary>
    ''' For each active file that exists, it writes the lowercased path relative to the dictionary
    ''' folder, the file length and the UTC write ticks, then hashes those bytes. Adding, removing,
    ''' resizing or saving any file changes the result, and missing files are left out.
    ''' </summary>
    Public Shared Function CalculateHash() As String
        Dim Data(), Hash() As Byte
        Dim dataStream As New IO.MemoryStream
        Dim dataWriter As New IO.BinaryWriter(dataStream)

        Dim DicFolder As String = Settings.Dic.dicfiles
        Dim preprocessFile As String = Settings.Dic.dicfilesPreprocess
        Dim postprocessFile As String = Settings.Dic.dicfilesPostprocess

        Dim DicFolderLen As Integer = Dictionary.DicConfig.DicFolder(DicConfig.DicGroup.Dictionary).Length + 1
        For Each f As String In Dictionary.DicConfig.DicFiles(DicConfig.DicGroup.AllActive)
            Dim fi As New IO.FileInfo(f)
            If fi.Exists Then
                ' Lowercasing and cutting the folder prefix make the hash independent of path
                ' casing and of where the dictionary folder lies.
                dataWriter.Write(f.ToLower.Substring(DicFolderLen))
                dataWriter.Write(fi.Length)
                dataWriter.Write(fi.LastWriteTimeUtc.Ticks)
            End If
        Next

        ' One MD5 instance is created on first use and kept in the shared field for later calls.
        If md5 Is Nothing Then md5 = System.Security.Cryptography.MD5.Create

        ' ComputeHash reads from the stream's current position, which after writing is at the end;
        ' without rewinding, the hash would cover no data.
        dataStream.Seek(0, IO.SeekOrigin.Begin)
        Hash = md5.ComputeHash(dataStream)
        dataWriter.Close()
        dataStream.Close()

        Return ByteArrayToHEX.convert(Hash)
    End Function
End Class
End Namespace

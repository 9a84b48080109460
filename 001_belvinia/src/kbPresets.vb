Namespace belvinia
Module kbPresets
#Region "Presets functions"
    ''' <summary>
    ''' Verifica se il valore dei controlli specificati coincide con il preset.
    ''' </summary>
    ''' <param name="Preset">Preset da verificare.</param>
    ''' <param name="ctl">Arra di controlli da verificare.</param>
    ''' <param name="delimider">Carattere utilizzato per separare i valori nel preset.</param>
    ''' <returns>True se i valori dei controlli coincidono con il preset, altrimenti False.</returns>
    Public Function IsPreset(Preset As String, ByRef ctl() As Object, Optional delimider As String = "|") As Boolean
        ' The match is an exact string comparison. A preset saved with another delimiter, or with
        ' numbers formatted differently, never matches.
        Dim tmp As String = GetPreset(ctl, delimider)
        Return (tmp = Preset)
    End Function
    ''' <summary>
    ''' Imposta i valori dei controlli specificati.
    ''' </summary>
    ''' <param name="Preset">Valori da impostare.</param>
    ''' <param name="ctl">Array di controlli da impostare.</param>
    ''' <param name="delimider">Carattere utilizzato per separare i valori.</param>
    Public Sub SetPreset(Preset As String, ByRef ctl() As Object, Optional delimider As String = "|")
        ' Field i is applied to ctl(i), so the control order must be the same as when the preset
        ' was built. Text values must not contain the delimiter, or every later field shifts by
        ' one.
        Dim p() As String = Split(Preset, delimider)
        For i As Integer = 0 To p.Length - 1
            ' Extra fields are ignored. If there are fewer fields than controls, the remaining
            ' controls keep their values.
            If (i >= ctl.Length) Then Exit For
            If (TypeOf ctl(i) Is System.Windows.Forms.NumericUpDown) Then
                Try
                    ' The text is converted through late binding. A value outside Minimum/Maximum
                    ' or one that can't be converted is ignored, and the control keeps its value.
                    ctl(i).Value = p(i)
                Catch ex As Exception
                End Try
            ElseIf TypeOf ctl(i) Is TextBox Then
                Try
                    ctl(i).Text = p(i)
                Catch ex As Exception
                End Try
            ElseIf TypeOf ctl(i) Is CheckBox Then
                Try
                    ' The "True"/"False" text written by GetPreset converts back to Boolean.
                    ctl(i).Checked = p(i)
                Catch ex As Exception
                End Try
            ElseIf TypeOf ctl(i) Is RadioButton Then
                Try
                    ctl(i).Checked = p(i)
                Catch ex As Exception
                End Try
            ElseIf TypeOf ctl(i) Is ComboBox Then
                If ctl(i).DropDownStyle = ComboBoxStyle.DropDownList Then
                    Try
                        ' Drop-down lists store the index, not the text.
                        ctl(i).SelectedIndex = p(i)
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        ctl(i).Text = p(i)
                    Catch ex As Exception
                    End Try
                    Try
                        ' FindStringExact matches the whole text; free text that is not an item
                        ' is kept as restored above.
                        Dim idx As Integer = ctl(i).FindStringExact(p(i))
                        If idx >= 0 Then ctl(i).SelectedIndex = idx
                    Catch ex As Exception
                    End Try
                End If
            ElseIf TypeOf ctl(i) Is TrackBar Then
                Try
                    ctl(i).Value = p(i)
                Catch ex As Exception
                End Try
            ElseIf (TypeOf ctl(i) Is soxEQcontrol) Then
                Try
                    ctl(i).Parameters = p(i)
                Catch ex As Exception

                End Try
            ElseIf (TypeOf ctl(i) Is soxReverbControl) Then
                Try
                    ctl(i).Parameters = p(i)
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Ottiene una stringa contenente i valori dei controlli specificati.
    ''' </summary>
    ''' <param name="ctl">Array di controlli.</param>
    ''' <param name="delimiter">Delimitatore.</param>
    ''' <returns>Stringa contenente i valori separati dal delimitatore specificato.</returns>
    Public Function GetPreset(ByRef ctl() As Object, Optional delimiter As String = "|") As String
        Dim str As New System.Text.StringBuilder
        For i As Integer = 0 To ctl.Length - 1
            If (TypeOf ctl(i) Is System.Windows.Forms.NumericUpDown) Then
                str.Append(ctl(i).Value)
                str.Append(delimiter)
            ElseIf (TypeOf ctl(i) Is System.Windows.Forms.TextBox) Then
                str.Append(ctl(i).Text)
                str.Append(delimiter)
            ElseIf (TypeOf ctl(i) Is System.Windows.Forms.CheckBox) Then
                str.Append(ctl(i).Checked)
                str.Append(delimiter)
            ElseIf (TypeOf ctl(i) Is System.Windows.Forms.RadioButton) Then
                str.Append(ctl(i).Checked)
                str.Append(delimiter)
            ElseIf (TypeOf ctl(i) Is System.Windows.Forms.ComboBox) Then
                If ctl(i).DropDownStyle = ComboBoxStyle.DropDownList Then
                    str.Append(ctl(i).SelectedIndex)
                    str.Append(delimiter)
                Else
                    str.Append(ctl(i).text)
                    str.Append(delimiter)
                End If
            ElseIf (TypeOf ctl(i) Is System.Windows.Forms.TrackBar) Then
                str.Append(ctl(i).Value)
                str.Append(delimiter)
            ElseIf (TypeOf ctl(i) Is soxEQcontrol) Then
                str.Append(ctl(i).Parameters)
                str.Append(delimiter)
            ElseIf (TypeOf ctl(i) Is soxReverbControl) Then
                str.Append(ctl(i).Parameters)
                str.Append(delimiter)
            End If
        Next
        ' Drops the trailing delimiter. At least one control of a handled type is needed: with
        ' none, Length - 1 is -1 and ToString throws.
        Return str.ToString(0, str.Length - 1)
    End Function
#End Region
End Module
End Namespace

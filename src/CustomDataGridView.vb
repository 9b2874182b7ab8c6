''' <summary>
''' A grid that filters keys: single unused letters in the SectionName column, digits and a dot
''' elsewhere. While hidden it swallows every key.
''' </summary>
Public Class CustomDataGridView
    Inherits DataGridView
    ''' <summary>
    ''' Returning True marks the key as handled, so the grid never acts on it.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim blnUsedLetter As Boolean = False
        If Me.Visible = True Then

            If Not IsNothing(Me.CurrentCell) Then
                If Me.CurrentCell.OwningColumn.Name = "SectionName" Then
                    For Each dgvrRow As DataGridViewRow In GTM.m_cdgTrackData.Rows
                        If Not IsNothing(dgvrRow.Cells("SectionName").Value) Then

                            ' A letter already used as a section name in any row, the current one
                            ' included, is refused.
                            If keyData.ToString = dgvrRow.Cells("SectionName").Value.ToString Then
                                blnUsedLetter = True
                                Exit For
                            End If
                        End If
                    Next
                    ' Keys.A to Keys.Z are contiguous, and a key with modifiers falls outside that
                    ' range. Editing begins, unless Mono began it on the keystroke, an accepted letter is
                    ' written, and Tab moves on; Cancel on the save prompt keeps the name. Every other key
                    ' in this column, Return and Tab included, is swallowed.
                    If blnUsedLetter = False And (keyData >= Keys.A And keyData <= Keys.Z) Then
                        If Not (Me.IsCurrentCellInEditMode OrElse Me.BeginEdit(True)) Then Return True
                        Me.CurrentCell.Value = keyData.ToString
                        ' Mono reads the new row's values as empty, so the letter also goes into the editor.
                        Me.EditingControl.Text = keyData.ToString
                        Return MyBase.ProcessDialogKey(Keys.Tab)
                    Else
                        Return True
                    End If
                Else
                    'Restrict all keys except numbers, Dot(Point), action keys for Currency or Numeric columns in TrackData Grid.
                    'Number columns accept only integral values
                    'Lane columns accept only integral values
                    'All other columns accept numbers with a Dot(.) and upto two decimal places

                    If Not (keyData = Keys.Return Or keyData = Keys.Tab Or keyData = (Keys.Shift Or Keys.Tab) Or _
                            keyData = Keys.Escape Or keyData = Keys.Back Or keyData = Keys.Delete Or _
                            (keyData >= Keys.Left And keyData <= Keys.Down)) Then

                        Dim objKeyConverter As New KeysConverter
                        Dim strCode As String = objKeyConverter.ConvertToString(keyData)

                        ' Keypad digits convert as "NumPad" plus the digit, and under Mono
                        ' top-row digits as "D" plus the digit. Keeping the last character
                        ' makes them numeric.
                        If (strCode.Length = 7 AndAlso strCode.Substring(0, 6) = "NumPad") OrElse _
                                (strCode.Length = 2 AndAlso strCode(0) = "D") Then
                            strCode = strCode.Last
                        End If
                        'strCode will have the formatted value of the key that has been pressed, after conversion.
                        'Restrict all keys except number keys, Dot(Point)
                        If Not IsNumeric(strCode) And (Not (keyData = Keys.OemPeriod) _
                         And (Not strCode = "Decimal")) Then
                            Return True
                        Else
                            'KeyCode was a number or dot
                            'Restrict all number keys, if the current cell does not accept integral values
                            'Restrict dot, if the value is numeric and already contains a dot
                            If Not IsNumeric(strCode) AndAlso (Me.CurrentCell.OwningColumn.Name = "Number" _
                             Or Me.CurrentCell.OwningColumn.Name = "Lane") Then
                                Return True
                            ElseIf Not IsNumeric(strCode) AndAlso (Me.CurrentCell.EditedFormattedValue.ToString.Contains(".") _
                            And Me.IsCurrentCellDirty) Then
                                Return True
                            ElseIf IsNumeric(Me.CurrentCell.EditedFormattedValue) _
                            AndAlso CType(Me.CurrentCell.EditedFormattedValue, Decimal) > 99 AndAlso _
                            Me.CurrentCell.IsInEditMode Then
                                Return True
                            End If

                        End If
                        objKeyConverter = Nothing
                    End If
                End If
            End If
        Else
            Return True
        End If
        Dim blnHandled As Boolean = MyBase.ProcessDialogKey(keyData)
        ' Under Mono the grid loses the keyboard when Escape takes the editor away.
        If keyData = Keys.Escape Then Me.Focus()
        Return blnHandled
    End Function
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        If Me.Visible = True Then
            ' A hidden grid also swallows navigation keys.
            Return MyBase.ProcessDataGridViewKey(e)
        Else
            Return True
        End If

    End Function

End Class

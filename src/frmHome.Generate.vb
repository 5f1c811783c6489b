' Turns the columns ticked in chkMaster into SQL text in RTSQL when the generate button is
' clicked. The handler marks the ticked rows of the shared arrTable grid and, for View or All,
' asks for a display column for each foreign-key row through a modal frmDisplayColumnMD. It then
' builds shared strings: select lists, a FROM list with joined tables, join conditions, insert and
' update field lists, key columns in seekField and key placeholder conditions. Only after all of
' these exist does it call the Stat or Proc method picked by the radio buttons; those take no
' arguments, so the strings reach them through shared variables. The counters x, y, z, j and k are
' not declared here, so they are shared as well and are reused from section to section.
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each click starts over: RTSQL is cleared and every ticked flag in arrTable column 4 is
    ''' reset. With no column ticked, only the settings are saved and the flags reset before the
    ''' cursor is restored.
    ''' </summary>
    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Cursor = Cursors.WaitCursor
        RTSQL.Clear()
        ''''''''''''SAVE OPTION'''''''''''''''''''
        SaveSetting("ObdaTor", "Settings", "SQLAuth", rbSQLServer.Checked)
        ' Like the line above, each SaveSetting writes a radio button's Boolean state, as the text
        ' True or False, to the current user's VB program settings under ObdaTor and Settings.
        SaveSetting("ObdaTor", "Settings", "WinAuth", rbWindows.Checked)
        SaveSetting("ObdaTor", "Settings", "Statement", rbStatement.Checked)
        SaveSetting("ObdaTor", "Settings", "Procedure", rbStoredProc.Checked)
        '''''''''''''''''''master DB'''''''''''''''
        getProgramSettings()

        ' The inner For y = 0 To 0 loops here and below run exactly once and y is never read, so
        ' each nest is a single pass over the limit rows of arrTable.
        For z = 0 To limit - 1
            For y = 0 To 0
                arrTable(4, z) = "No"
            Next y
        Next z
        ' Stays 0 when nothing is ticked, since the reassignment from j only happens inside the If
        ' below.
        FKCount = 0

        If chkMaster.CheckedItems.Count > 0 Then

            getDefChkMaster()

            fldCount = chkMaster.CheckedItems.Count
            ' A row is ticked when its column 0 text equals a checked item's text. A checked item
            ' with no matching row ticks nothing, and rows sharing a name are all ticked.
            For x = 0 To chkMaster.CheckedItems.Count - 1
                For z = 0 To limit - 1
                    For y = 0 To 0
                        If arrTable(0, z) = chkMaster.CheckedItems(x).ToString Then
                            arrTable(4, z) = "Yes"
                        End If
                    Next y
                Next z
            Next x
            ' Only View and All ask for lookup columns. Every other choice goes to the Else
            ' branch, which blanks columns 11 and 14, so the tests further down treat every row as
            ' a plain column and add no joins.
            If RBView.Checked = True Or RBAll.Checked = True Then
                FKTable = ""
                FKTableName = ""
                FKColumnName = ""
                j = 0
                For z = 0 To limit - 1
                    For y = 0 To 0
                        ' Column 6 marks a foreign-key row. Its referenced table and column,
                        ' columns 7 and 8, and its row index are placed in shared variables before
                        ' the modal dialog opens.
                        If arrTable(4, z) = "Yes" And arrTable(6, z) = "Yes" Then
                            FKTable = "M"
                            FKTableName = arrTable(7, z)
                            FKColumnName = arrTable(8, z)
                            FKColumnNumber = z
                            Dim frmDisplayColumnMD As New frmDisplayColumnMD()
                            MyBase.AddOwnedForm(frmDisplayColumnMD)
                            frmDisplayColumnMD.ShowDialog()
                            ' After the dialog closes, an empty FKDisplayColumn falls back to the
                            ' referenced column name, so column 11 is never empty for these rows.
                            ' Both shared results are cleared so the next row's dialog starts
                            ' blank.
                            arrTable(11, z) = IIf(FKDisplayColumn = String.Empty, FKColumnName, FKDisplayColumn)
                            FKDisplayColumn = ""

                            ' Column 14 records whether an additional display column was chosen.
                            arrTable(14, z) = IIf(FKAdditionalDisplayColumn = String.Empty, "No", "Yes")
                            FKAdditionalDisplayColumn = ""
                            frmDisplayColumnMD.Dispose()
                            Refresh()
                            j = j + 1
                        End If
                    Next y
                Next z
            Else
                For z = 0 To limit - 1
                    For y = 0 To 0
                        If arrTable(4, z) = "Yes" And arrTable(6, z) = "Yes" Then
                            arrTable(11, z) = ""
                            arrTable(14, z) = ""
                        End If
                    Next y
                Next z
            End If
            ' FKCount counts the lookup columns chosen in the dialog. When it is above 0 the query
            ' joins other tables, so plain columns are prefixed with the table name below.
            FKCount = j

            Cursor = Cursors.WaitCursor

            strFieldsX = ""
            strFieldsX1 = ""
            strSearch = ""
            strSearch1 = ""
            ' Builds two select lists: strFieldsX with looked-up columns and strFieldsX1 with only
            ' the plain ones.
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" Then
                        ' A row counts as looked up only when column 11 differs from its own name.
                        ' For example, if the dialog is left empty for a CustomerID row
                        ' referencing Customers.CustomerID, column 11 becomes CustomerID, equals
                        ' column 0, and the row is listed as a plain column.
                        If arrTable(11, z) <> "" And arrTable(11, z) <> arrTable(0, z) Then
                            ' A lookup into the table being generated uses the alias with 1
                            ' appended, since the same table also appears under its own name in
                            ' FROM.
                            If arrTable(7, z) = strTable Then
                                strFieldsX = strFieldsX _
                                  + Space(5) + "[" & arrTable(7, z) & "1]" _
                                  & ".[" & arrTable(11, z) & "]," & vbCrLf
                            Else
                                strFieldsX = strFieldsX _
                                  + Space(5) + mCBTB12 + "[" & arrTable(7, z) & "]" _
                                  & ".[" & arrTable(11, z) & "]," & vbCrLf
                            End If
                        Else
                            ' Once any join exists, plain columns are qualified with the main
                            ' table name so they are not ambiguous.
                            If FKCount > 0 Then
                                strFieldsX = strFieldsX _
                                  + Space(5) + mCBTB12 + strTableB + "." & arrTable(9, z) & "," & vbCrLf
                            Else
                                strFieldsX = strFieldsX _
                                  + Space(5) & arrTable(9, z) & "," & vbCrLf
                            End If

                            strFieldsX1 = strFieldsX1 _
                                          + Space(5) & arrTable(9, z) & "," & vbCrLf
                        End If
                    End If
                Next y
            Next z
            ' Drops the trailing comma and CR LF (3 characters), so "     Name," & vbCrLf becomes
            ' "     Name". strFieldsX1 stays empty when every ticked column is looked up.
            strFieldsX = Mid(strFieldsX, 1, Len(strFieldsX) - 3)
            If strFieldsX1 <> "" Then strFieldsX1 = Mid(strFieldsX1, 1, Len(strFieldsX1) - 3)

            ' strSearch is the joined form and strSearch1 the single-table form; both start with
            ' the same FROM table.
            strSearch = "SELECT" & vbCrLf _
                        + strFieldsX + vbCrLf _
                        + "FROM" + vbCrLf + Space(5) _
                        + mCBTB12 + strTableB

            strSearch1 = "SELECT" & vbCrLf _
                         + strFieldsX1 + vbCrLf _
                         + "FROM" + vbCrLf + Space(5) _
                         + mCBTB12 + strTableB

            ' x1 is where the FROM table name starts. If strSearch has 60 characters and strTableB
            ' has 8, x1 is 52; since Mid counts from 1, the scan below begins one character before
            ' strTableB and so never looks at the select list, where bracketed table names also
            ' appear.
            x1 = strSearch.Length - strTableB.Length

            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" Then
                        If arrTable(11, z) <> "" And arrTable(11, z) <> arrTable(0, z) Then
                            ' k is set to 99 when the referenced table is already in the FROM
                            ' list, which stops a table used by two lookup columns from being
                            ' joined twice. A self-referencing lookup skips the scan, so it is
                            ' always appended with its alias.
                            k = 0
                            If arrTable(7, z) <> strTable Then
                                For j = x1 To strSearch.Length
                                    ' Reads name length plus 2 characters to take in both
                                    ' brackets. Setting j to the string length makes the For end
                                    ' after this pass.
                                    If Mid(strSearch, j, arrTable(7, z).Length + (2)) = "[" & arrTable(7, z) & "]" Then
                                        k = 99 'string exist
                                        j = strSearch.Length
                                    End If
                                Next
                            End If
                            If k <> 99 Then
                                If arrTable(7, z) = strTable Then
                                    strSearch = strSearch _
                                      + "," + vbCrLf + Space(5) + mCBTB12 + "[" & arrTable(7, z) & "]" _
                                      & " as [" & arrTable(7, z) & "1]"
                                Else
                                    strSearch = strSearch _
                                      + "," + vbCrLf + Space(5) + mCBTB12 + "[" & arrTable(7, z) & "]"
                                End If
                            End If
                        End If
                    End If
                Next y
            Next z
            ' Join conditions go only into strSearch, each ending in " AND" and CR LF, the last
            ' one included. strSearch1 ends right after WHERE and its line break.
            strSearch = strSearch + vbCrLf + "WHERE" + vbCrLf

            strSearch1 = strSearch1 + vbCrLf + "WHERE" + vbCrLf
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" Then
                        ' Uses the same lookup test as the select and FROM loops, so each
                        ' looked-up column gets exactly one join condition.
                        If arrTable(11, z) <> "" And arrTable(11, z) <> arrTable(0, z) Then
                            If arrTable(7, z) = strTable Then
                                strSearch = strSearch _
                                  + Space(5) + mCBTB12 + strTableB + "." & arrTable(9, z) _
                                  & " = [" & arrTable(7, z) & "1]" _
                                  & ".[" & arrTable(8, z) & "]" _
                                  & " AND" & vbCrLf
                            Else
                                strSearch = strSearch _
                                  + Space(5) + mCBTB12 + strTableB + "." & arrTable(9, z) _
                                  & " = " & mCBTB12 & "[" & arrTable(7, z) & "]" _
                                  & ".[" & arrTable(8, z) & "]" _
                                  & " AND" & vbCrLf
                            End If
                        End If
                    End If
                Next y
            Next z

            strFields = ""
            strFields1 = ""
            strFields2 = ""
            For z = 0 To limit - 1
                For y = 0 To 0
                    ' Identity rows (column 5 equal to 1) are left out of the three lists. With
                    ' column 9 Name and column 10 Name, a row adds "Name", "@Name" and "Name =
                    ' @Name".
                    If arrTable(4, z) = "Yes" And arrTable(5, z) <> 1 Then
                        strFields = strFields + Space(5) + arrTable(9, z) + "," & vbCrLf
                        strFields1 = strFields1 + Space(5) + "@" + arrTable(10, z) + "," & vbCrLf
                        strFields2 = strFields2 + Space(5) + arrTable(9, z) + " = " _
                                                + "@" + arrTable(10, z) + "," & vbCrLf

                    End If
                Next y
            Next z

            ' An identity column ticked alone leaves the three lists empty, and they stay so.
            If strFields <> "" Then strFields = Mid(strFields, 1, Len(strFields) - 3)
            If strFields1 <> "" Then strFields1 = Mid(strFields1, 1, Len(strFields1) - 3)
            If strFields2 <> "" Then strFields2 = Mid(strFields2, 1, Len(strFields2) - 3)

            ' With no primary key and no identity, the first ticked column stands in as the seek
            ' field. Setting z to limit - 1 makes Next z end the loop after this pass.
            If limitPKey = 0 And AutoKey = 0 Then
                ReDim seekField(0)
                For z = 0 To limit - 1
                    For y = 0 To 0
                        If arrTable(4, z) = "Yes" Then
                            seekField(0) = arrTable(9, z)
                            z = limit - 1
                        End If
                    Next y
                Next z
            End If

            x = 0
            ' ReDim gives limitPKey + 1 empty slots. x counts only ticked key columns, so they
            ' fill seekField from 0 in key order. For example, with key columns A and B and only B
            ' ticked, seekField(0) holds B and the other two slots stay Nothing.
            If limitPKey > 0 Then
                ReDim seekField(limitPKey)
                For j = 0 To limitPKey - 1
                    For k = 0 To 0
                        For z = 0 To limit - 1
                            For y = 0 To 0
                                If arrTable(4, z) = "Yes" And arrTable(0, z) = arrTablePKey(3, j) Then
                                    seekField(x) = arrTable(9, z)
                                    x = x + 1
                                End If
                            Next y
                        Next z
                    Next k
                Next j
            End If

            ' With an identity but no primary key, the first ticked identity row becomes the seek
            ' field. If it is not ticked, seekField(0) stays Nothing after the ReDim.
            If AutoKey > 0 And limitPKey = 0 Then
                ReDim seekField(0)
                For z = 0 To limit - 1
                    For y = 0 To 0
                        If arrTable(4, z) = "Yes" And arrTable(5, z) = 1 Then
                            seekField(0) = arrTable(9, z)
                            z = limit - 1
                        End If
                    Next y
                Next z
            End If

            strChkFields = ""
            strChkFields1 = ""

            ' One placeholder condition is built for each ticked primary-key column, with <> where
            ' a value belongs.
            If limitPKey > 0 Then
                For j = 0 To limitPKey - 1
                    For k = 0 To 0
                        For z = 0 To limit - 1
                            For y = 0 To 0
                                If arrTable(4, z) = "Yes" And arrTable(0, z) = arrTablePKey(3, j) Then
                                    ' These numeric types get a bare placeholder; every other type
                                    ' gets it in quotes.
                                    If arrTable(1, z) = "bit" _
                                        Or arrTable(1, z) = "bigint" _
                                        Or arrTable(1, z) = "decimal" _
                                        Or arrTable(1, z) = "float" _
                                        Or arrTable(1, z) = "int" _
                                        Or arrTable(1, z) = "money" _
                                        Or arrTable(1, z) = "numeric" _
                                        Or arrTable(1, z) = "real" _
                                        Or arrTable(1, z) = "smallint" _
                                        Or arrTable(1, z) = "smallmoney" _
                                        Or arrTable(1, z) = "tinyint" Then
                                        ' strChkFields is qualified with the bracketed table name
                                        ' when joins exist; strChkFields1 never is.
                                        If FKCount > 0 Then
                                            strChkFields = strChkFields + Space(5) + mCBTB12 + "[" + strTable + "]." & _
                                                           arrTable(9, z) & " = <> AND" & vbCrLf
                                        Else
                                            strChkFields = strChkFields + Space(5) & arrTable(9, z) & " = <> AND" & vbCrLf
                                        End If

                                        strChkFields1 = strChkFields1 + Space(5) & arrTable(9, z) & " = <> AND" & vbCrLf
                                    Else
                                        If FKCount > 0 Then
                                            strChkFields = strChkFields + Space(5) + mCBTB12 + "[" + strTable + "]." & _
                                                           arrTable(9, z) & " = '<>' AND" & vbCrLf
                                        Else
                                            strChkFields = strChkFields + Space(5) & arrTable(9, z) & " = '<>' AND" & vbCrLf
                                        End If
                                        strChkFields1 = strChkFields1 + Space(5) & arrTable(9, z) & " = '<>' AND" & vbCrLf
                                    End If
                                End If
                            Next y
                        Next z
                    Next k
                Next j
            End If
            ' And binds tighter than Or, so this reads as (limitPKey = 0 And AutoKey = 0) Or
            ' (AutoKey > 0 And limitPKey = 0). For limitPKey 0 and AutoKey 3, the second half is
            ' true.
            If limitPKey = 0 And AutoKey = 0 Or AutoKey > 0 And limitPKey = 0 Then

                For z = 0 To limit - 1
                    For y = 0 To 0
                        ' Matches the single seek field chosen above. The z assignment below stops
                        ' the scan at the first match, so exactly one condition is written.
                        If arrTable(4, z) = "Yes" And arrTable(9, z) = seekField(0) Then
                            If arrTable(1, z) = "bit" _
                                    Or arrTable(1, z) = "bigint" _
                                    Or arrTable(1, z) = "decimal" _
                                    Or arrTable(1, z) = "float" _
                                    Or arrTable(1, z) = "int" _
                                    Or arrTable(1, z) = "money" _
                                    Or arrTable(1, z) = "numeric" _
                                    Or arrTable(1, z) = "real" _
                                    Or arrTable(1, z) = "smallint" _
                                    Or arrTable(1, z) = "smallmoney" _
                                    Or arrTable(1, z) = "tinyint" Then
                                If FKCount > 0 Then
                                    strChkFields = strChkFields + Space(5) + mCBTB12 + "[" + strTable + "]." & _
                                                   arrTable(9, z) & " = <> AND" & vbCrLf
                                Else
                                    strChkFields = strChkFields + Space(5) & arrTable(9, z) & " = <> AND" & vbCrLf
                                End If

                                strChkFields1 = strChkFields1 + Space(5) & arrTable(9, z) & " = <> AND" & vbCrLf
                            Else
                                If FKCount > 0 Then
                                    strChkFields = strChkFields + Space(5) + mCBTB12 + "[" + strTable + "]." & _
                                                   arrTable(9, z) & " = '<>' AND" & vbCrLf
                                Else
                                    strChkFields = strChkFields + Space(5) & arrTable(9, z) & " = '<>' AND" & vbCrLf
                                End If
                                strChkFields1 = strChkFields1 + Space(5) & arrTable(9, z) & " = '<>' AND" & vbCrLf
                            End If
                            z = limit - 1
                        End If
                    Next y
                Next z
            End If

            ' Removes the last five characters, "AND" plus CR LF, and keeps the space before them.
            ' For example "     Id = <> AND" & vbCrLf ends as "     Id = <> ". With the identity
            ' column left unticked there is no condition, and both stay empty.
            If strChkFields <> "" Then strChkFields = Mid(strChkFields, 1, Len(strChkFields) - 5)
            If strChkFields1 <> "" Then strChkFields1 = Mid(strChkFields1, 1, Len(strChkFields1) - 5)

            ' Statement or procedure mode combined with the chosen operation decides which
            ' generator runs. All of them run after every shared string above is built.
            If rbStatement.Checked = True And RBSelect.Checked = True Then
                StatSelect()
            End If

            If rbStatement.Checked = True And RBInsert.Checked = True Then
                StatInsert()
            End If

            If rbStatement.Checked = True And RBUpdate.Checked = True Then
                StatUpdate()
            End If

            If rbStatement.Checked = True And RBDelete.Checked = True Then
                StatDelete()
            End If

            If rbStatement.Checked = True And RBView.Checked = True Then
                StatView()
            End If

            If rbStoredProc.Checked = True And RBSelect.Checked = True Then
                ProcSelect()
            End If

            If rbStoredProc.Checked = True And RBInsert.Checked = True Then
                ProcInsert()
            End If

            If rbStoredProc.Checked = True And RBUpdate.Checked = True Then
                ProcUpdate()
            End If

            If rbStoredProc.Checked = True And RBDelete.Checked = True Then
                ProcDelete()
            End If

            If rbStoredProc.Checked = True And RBView.Checked = True Then
                ProcView()
            End If

            ' In procedure mode, All writes the five procedures in a fixed order, separated by two
            ' line breaks each.
            If rbStoredProc.Checked = True And RBAll.Checked = True Then
                ProcSelect()
                RTSQL.AppendText(vbCrLf & vbCrLf)
                ProcInsert()
                RTSQL.AppendText(vbCrLf & vbCrLf)
                ProcUpdate()
                RTSQL.AppendText(vbCrLf & vbCrLf)
                ProcDelete()
                RTSQL.AppendText(vbCrLf & vbCrLf)
                ProcView()
            End If

            ' Execute is offered only for stored procedures, and only when something was written.
            If RTSQL.TextLength > 0 And rbStoredProc.Checked = True Then
                btnExecute.Enabled = True
            Else
                btnExecute.Enabled = False
            End If
            Cursor = Cursors.WaitCursor
        End If
        ' Restores the cursor whether or not anything was generated.
        Cursor = Cursors.Default
    End Sub
End Class

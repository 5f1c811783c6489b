' Writes a T-SQL script for a stored procedure that looks up rows of one table by key: it drops
' any existing procedure of that name, creates it, and optionally grants execute on it. Each
' statement is appended to the RTSQL box with GO separators and is also built into str17 (USE),
' str18 (drop), str19 (create) and str20 (grant), which have no GO lines. The key columns come
' from the form's shared arrays, arrTable and arrTablePKey, and the counts limit, limitPKey,
' AutoKey and FKCount. These must already be filled before ProcView runs. The same key-selection
' rules are applied twice, first for the parameter list and then for the WHERE conditions, so that
' the two stay in step.
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads form fields without checking them, so arrTable, arrTablePKey, the counts and strSearch
    ''' must hold the current table's data before the call.
    ''' </summary>
    Private Sub ProcView()
        RTSQL.AppendText("--***********************************************************" & vbCrLf)
        RTSQL.AppendText("--View Stored Procedure for " & strTableU & " table" & vbCrLf)
        RTSQL.AppendText("--***********************************************************" & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        RTSQL.AppendText("USE " & sisDatabase & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        str17 = "USE " & sisDatabase
        ' The check on sysobjects with type 'P' lets the DROP run only when a procedure of that
        ' name already exists, so the CREATE that follows does not fail on a duplicate name.
        RTSQL.AppendText("IF EXISTS (SELECT name FROM " & mCBTB11 & "sysobjects WHERE name = '" & mAll & strTableU & mView & "'  and type = 'P') " & vbCrLf)
        RTSQL.AppendText("DROP PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mView & "] " & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        str18 = "IF EXISTS (SELECT name FROM " & mCBTB11 & "sysobjects WHERE name = '" & mAll & strTableU & mView & "'  and type = 'P') "
        str18 = str18 & "DROP PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mView & "] "

        RTSQL.AppendText("CREATE PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mView & "] " & vbCrLf)
        str19 = "CREATE PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mView & "] " & vbCrLf
        '++++++++++++++++++++++++++++++++++++++++
        '+++++++++++++++ Parameters +++++++++++++
        '++++++++++++++++++++++++++++++++++++++++
        '*****************************************
        '****** If table does not have Primary Key
        '*****************************************
        x = 0
        ' With no primary key and no auto key, the first column marked "Yes" becomes the only
        ' parameter. Because there is just one parameter, no comma is written after it.
        If limitPKey = 0 And AutoKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" Then
                        If arrTable(1, z) = "binary" _
                            Or arrTable(1, z) = "varbinary" _
                            Or arrTable(1, z) = "numeric" _
                            Or arrTable(1, z) = "char" _
                            Or arrTable(1, z) = "nchar" _
                            Or arrTable(1, z) = "nvarchar" _
                            Or arrTable(1, z) = "varchar" Then
                            ' Lengths over 8000 are written as 8000. For example, a length of
                            ' 10000 becomes "(8000)".
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf)
                            str19 = str19 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf
                        Else
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf)
                            str19 = str19 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf
                        End If
                        ' Setting the loop variable to its last value makes Next z end the loop,
                        ' so only the first matching column is used. The single-pass For y loop
                        ' adds no repetition.
                        z = limit - 1
                    End If
                Next y
            Next z
        End If
        ' This branch takes priority whenever primary-key columns exist, even if AutoKey is also
        ' above zero, because the auto-key branch below requires limitPKey = 0.
        If limitPKey > 0 Then
            x = 0
            '*****************************************
            '****** If table has Primary Key
            '*****************************************
            For j = 0 To limitPKey - 1
                For k = 0 To 0
                    For z = 0 To limit - 1
                        For y = 0 To 0
                            ' The outer loop runs over key columns in arrTablePKey order, so
                            ' parameters appear in key order rather than in table column order. A
                            ' key name with no matching "Yes" row in arrTable produces no
                            ' parameter.
                            If (arrTable(4, z) = "Yes") And (arrTable(0, z) = arrTablePKey(3, j)) Then
                                If arrTable(1, z) = "binary" _
                                    Or arrTable(1, z) = "varbinary" _
                                    Or arrTable(1, z) = "numeric" _
                                    Or arrTable(1, z) = "char" _
                                    Or arrTable(1, z) = "nchar" _
                                    Or arrTable(1, z) = "nvarchar" _
                                    Or arrTable(1, z) = "varchar" Then
                                    ' Each key parameter ends with a comma, because there may be
                                    ' several. The last comma is cut off after the loop.
                                    RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," & vbCrLf)
                                    str19 = str19 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," & vbCrLf
                                Else
                                    RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "," & vbCrLf)
                                    str19 = str19 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "," & vbCrLf
                                End If
                            End If
                        Next y
                    Next z
                Next k
            Next j
            ' Cutting at the last comma removes it and the break after it, however many characters
            ' the box counts for a line break. str19 uses vbCrLf, so three are removed there. At
            ' least one key column must have been appended, or there is no comma to cut at.
            RTSQL.Text = Mid(RTSQL.Text, 1, InStrRev(RTSQL.Text, ",") - 1)
            str19 = Mid(str19, 1, Len(str19) - 3)
            ' Restores the line break that the cut removed, so that "AS" starts on its own line in
            ' both the box and str19.
            RTSQL.AppendText(vbCrLf)
            str19 = str19 & vbCrLf
        End If
        '*****************************************
        '****** If table has Independent Key
        '*****************************************
        If AutoKey > 0 And limitPKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    ' Uses the first column marked "Yes" whose flag in arrTable(5, z) equals 1 as
                    ' the only parameter.
                    If (arrTable(4, z) = "Yes") And (arrTable(5, z) = 1) Then
                        If arrTable(1, z) = "binary" _
                            Or arrTable(1, z) = "varbinary" _
                            Or arrTable(1, z) = "numeric" _
                            Or arrTable(1, z) = "char" _
                            Or arrTable(1, z) = "nchar" _
                            Or arrTable(1, z) = "nvarchar" _
                            Or arrTable(1, z) = "varchar" Then
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf)
                            str19 = str19 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf
                        Else
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf)
                            str19 = str19 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf
                        End If
                        z = limit - 1
                    End If
                Next y
            Next z
        End If
        RTSQL.AppendText("AS" & vbCrLf)
        str19 = str19 & "AS " & vbCrLf
        RTSQL.AppendText("BEGIN" & vbCrLf)
        str19 = str19 & "BEGIN " & vbCrLf
        ' strSearch is inserted exactly as it is, and the condition lines below follow it
        ' directly, so the conditions come right after whatever strSearch ends with.
        RTSQL.AppendText(strSearch)
        str19 = str19 & strSearch
        '++++++++++++++++++++++++++++++++++++++++
        '+++++++++++++++ Where ==================
        '++++++++++++++++++++++++++++++++++++++++
        '*****************************************
        '****** If table does not have Primary Key
        '*****************************************
        If limitPKey = 0 And AutoKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" Then
                        ' When FKCount is above zero, each column is qualified with mCBTB12 and the
                        ' bracketed table name.
                        If FKCount > 0 Then
                            ' This branch and the auto-key branch write arrTable(9, z) as it is
                            ' stored, while the primary-key branch builds its own brackets around
                            ' the key name.
                            RTSQL.AppendText("     " & mCBTB12 & "[" & strTable & "]." & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                            str19 = str19 & "     " & mCBTB12 & "[" & strTable & "]." & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        Else
                            RTSQL.AppendText("     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                            str19 = str19 & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        End If
                        z = limit - 1
                    End If
                Next y
            Next z
        End If

        '*****************************************
        '****** If table has Primary Key
        '*****************************************
        If limitPKey > 0 Then
            ' Key conditions are collected in strTemp1 so that the trailing " AND" can be removed
            ' once, after all of them have been joined.
            strTemp1 = ""
            For j = 0 To limitPKey - 1
                For k = 0 To 0
                    For z = 0 To limit - 1
                        For y = 0 To 0
                            If (arrTable(4, z) = "Yes") And (arrTable(0, z) = arrTablePKey(3, j)) Then
                                If FKCount > 0 Then
                                    ' The parameter is named after arrTable(10, z), as in the
                                    ' declarations. The two must match or the procedure will not
                                    ' compile.
                                    strTemp1 = strTemp1 & "     " & mCBTB12 & "[" & strTable & "].[" + arrTablePKey(3, j) + "] = @" + arrTable(10, z) + " AND" & vbCrLf
                                Else
                                    strTemp1 = strTemp1 + "     [" + arrTablePKey(3, j) + "] = @" + arrTable(10, z) + " AND" & vbCrLf
                                End If
                            End If
                        Next y
                    Next z
                Next k
            Next j
            ' Each condition ends in " AND" plus vbCrLf, which is six characters. Cutting five
            ' leaves one trailing space, which Trim then removes together with the first line's
            ' indent. For example, keys A and B give "     [A] = @A AND" + CRLF + "     [B] = @B
            ' AND" + CRLF. This becomes "[A] = @A AND" + CRLF + "     [B] = @B", and the first
            ' line is then re-indented when it is appended. If no key column matched, strTemp1 is
            ' empty and Mid is asked for a negative length.
            strTemp1 = Mid(strTemp1, 1, Len(strTemp1) - 5)
            RTSQL.AppendText("     " & Trim(strTemp1) & vbCrLf)
            str19 = str19 & "     " & Trim(strTemp1) & vbCrLf
        End If
        '*****************************************
        '****** If table has Independent Key
        '*****************************************
        If AutoKey > 0 And limitPKey = 0 Then
            ' Writes the condition for the same column that was chosen at the parameter stage,
            ' using the same first-match rule.
            For z = 0 To limit - 1
                For y = 0 To 0
                    If (arrTable(4, z) = "Yes") And (arrTable(5, z) = 1) Then
                        If FKCount > 0 Then
                            RTSQL.AppendText("     " & mCBTB12 & "[" & strTable & "]." & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                            str19 = str19 & "     " & mCBTB12 & "[" & strTable & "]." & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        Else
                            RTSQL.AppendText("     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                            str19 = str19 & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        End If
                        z = limit - 1
                    End If
                Next y
            Next z
        End If
        RTSQL.AppendText("END" & vbCrLf)
        ' str19 ends after "END " with no line break, unlike the text in the box.
        str19 = str19 & "END "
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        ' When mCBTB31 is False, no grant is written and str20 keeps whatever value it held before
        ' this call.
        If mCBTB31 = True Then
            RTSQL.AppendText("GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mView & "] TO [" & mUserRole & "]" & vbCrLf)
            RTSQL.AppendText("GO" & vbCrLf)
            str20 = "GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mView & "] TO [" & mUserRole & "]" & vbCrLf
        End If
    End Sub

End Class

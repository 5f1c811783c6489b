' Generates the T-SQL script for an UPDATE stored procedure on the current table. It writes the
' script into RTSQL for display and builds the same statements in parallel as strings: str10 holds
' the drop, str11 the create, and str12 the grant when mCBTB31 is set. All input comes from form
' state that must be filled before the call, chiefly arrTable (one column per z, where row 4 "Yes"
' marks a column to include), arrTablePKey, strFields2, limit, fldCount, limitPKey and AutoKey.
' The script runs header, USE, drop-if-exists, parameters, optional rowversion, UPDATE/SET, WHERE,
' END/GO and the optional grant.
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    Private Sub ProcUpdate()
        ' Only the displayed script gets the banner, USE and GO lines; the separator GO cannot sit
        ' inside a single batch string like str11.
        RTSQL.AppendText("--***********************************************************" & vbCrLf)
        RTSQL.AppendText("--UPDATE Stored Procedure for " & strTableU & " table" & vbCrLf)
        RTSQL.AppendText("--***********************************************************" & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        RTSQL.AppendText("USE " & sisDatabase & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        '----------------------------------------------------------
        '	Check for previously existing Stored Procedures
        '----------------------------------------------------------
        str9 = "USE " & sisDatabase
        RTSQL.AppendText("IF EXISTS (SELECT name FROM " & mCBTB11 & "sysobjects WHERE name = '" & mAll & strTableU & mUpdate & "'  and type = 'P') " & vbCrLf)
        RTSQL.AppendText("DROP PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mUpdate & "] " & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)

        ' str10 repeats the displayed existence check and drop, without the trailing GO.
        str10 = "IF EXISTS (SELECT name FROM " & mCBTB11 & "sysobjects WHERE name = '" & mAll & strTableU & mUpdate & "'  and type = 'P') " & vbCrLf
        str10 = str10 & "DROP PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mUpdate & "]"

        ' From here each displayed line is also appended to str11, so the two must be edited
        ' together or the displayed script and str11 will differ.
        RTSQL.AppendText("CREATE PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mUpdate & "] " & vbCrLf)
        str11 = "CREATE PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mUpdate & "] " & vbCrLf
        ' x counts only the included columns, so the comma test below compares against fldCount
        ' rather than against z.
        x = 0
        For z = 0 To limit - 1
            ' The For y = 0 To 0 loops run their body exactly once.
            For y = 0 To 0
                If arrTable(4, z) = "Yes" Then
                    x = x + 1
                    ' Every included parameter except the fldCount-th gets a trailing comma; with
                    ' fldCount = 3, the third included column is written without one.
                    If x <> fldCount Then
                        If (arrTable(1, z) = "binary") Or (arrTable(1, z) = "varbinary") Or (arrTable(1, z) = "numeric") Or (arrTable(1, z) = "char") Or (arrTable(1, z) = "nchar") Or (arrTable(1, z) = "nvarchar") Or (arrTable(1, z) = "varchar") Then
                            ' Length-bearing types get their size in parentheses, capped at 8000,
                            ' so a varchar of length 10000 is declared as varchar(8000).
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," & vbCrLf)
                            str11 = str11 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," & vbCrLf
                        Else
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "," & vbCrLf)
                            str11 = str11 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "," & vbCrLf
                        End If
                    Else
                        If (arrTable(1, z) = "binary") Or (arrTable(1, z) = "varbinary") Or (arrTable(1, z) = "numeric") Or (arrTable(1, z) = "char") Or (arrTable(1, z) = "nchar") Or (arrTable(1, z) = "nvarchar") Or (arrTable(1, z) = "varchar") Then
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf)
                            str11 = str11 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf
                        Else
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf)
                            str11 = str11 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf
                        End If
                    End If
                End If
            Next
        Next

        '----------
        'Add ROWVERSION to UPDATE and SELECT Proc
        '----------
        If strRowVersion <> "" Then
            ' The last line break is dropped, from the display however it counts a line break and
            ' from str11 as two characters (vbCrLf). The last parameter then gets its comma.
            RTSQL.Text = RTSQL.Text.TrimEnd(ControlChars.Cr, ControlChars.Lf)
            str11 = Mid(str11, 1, Len(str11) - 2)

            RTSQL.AppendText("," & vbCrLf)
            str11 = str11 & "," & vbCrLf
            RTSQL.AppendText("     @" & strRowVersion & " " & "RowVersion" & vbCrLf)
            str11 = str11 & "     @" & strRowVersion & " " & "RowVersion" & vbCrLf
        End If

        ' str11 continues in step with the display through the body.
        RTSQL.AppendText("AS" & vbCrLf)
        str11 = str11 & "AS" & vbCrLf
        RTSQL.AppendText("BEGIN" & vbCrLf)
        str11 = str11 & "BEGIN" & vbCrLf
        RTSQL.AppendText("UPDATE " & mCBTB12 & strTableB & vbCrLf)
        str11 = str11 & "UPDATE " & mCBTB12 & strTableB & vbCrLf
        RTSQL.AppendText("SET" & vbCrLf)
        str11 = str11 & "SET" & vbCrLf
        ' The SET assignments come ready-made in strFields2; they are not built here.
        RTSQL.AppendText(strFields2 & vbCrLf)
        str11 = str11 & strFields2 & vbCrLf
        '----
        'There's no key field so the Pk/Auto type is used
        '----
        If limitPKey = 0 And AutoKey = 0 Then
            ' With neither primary-key rows nor an auto key, the first included column becomes the
            ' WHERE match.
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" Then
                        RTSQL.AppendText("WHERE" & vbCrLf & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                        str11 = str11 & "WHERE" & vbCrLf & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        ' Setting z to limit - 1 makes the following Next step past limit, ending
                        ' the scan after the first match.
                        z = limit - 1
                    End If
                Next
            Next
        End If
        '----
        'There's a Primary Key table
        '----
        If limitPKey > 0 Then
            ' Each included column whose name matches a key entry adds one "[key] = @param AND"
            ' line, so a composite key yields one line per part.
            strTemp = ""
            For j = 0 To limitPKey - 1
                For k = 0 To 0
                    For z = 0 To limit - 1
                        For y = 0 To 0
                            ' A column must be both included and named in arrTablePKey(3, j); keys
                            ' not found among the included columns add nothing.
                            If arrTable(4, z) = "Yes" And arrTable(0, z) = arrTablePKey(3, j) Then
                                ' The parameter is named after arrTable(10, z), the key column's
                                ' name with underscores for blanks, as declared above.
                                strTemp = strTemp + "     [" + arrTablePKey(3, j) + "] = @" + arrTable(10, z) + " AND" & vbCrLf
                            End If
                        Next
                    Next
                Next
            Next
            ' Cutting the last five characters removes "AND" plus vbCrLf but leaves a space. Trim
            ' then strips that space and the leading indent. For example, "     [Id] = @Id AND" &
            ' vbCrLf becomes "[Id] = @Id", and the WHERE line re-adds the indent.
            strTemp = Mid(strTemp, 1, Len(strTemp) - 5)
            RTSQL.AppendText("WHERE" & vbCrLf & "     " & Trim(strTemp) & vbCrLf)
            str11 = str11 & "WHERE" & vbCrLf & "     " & Trim(strTemp) & vbCrLf
        End If
        '----
        'There's an AUTO type key field
        '----
        If AutoKey > 0 And limitPKey = 0 Then
            ' This branch applies only without primary-key rows, so a primary key takes precedence
            ' over an auto key. It matches on the first included column whose row 5 equals 1.
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" And arrTable(5, z) = 1 Then
                        RTSQL.AppendText("WHERE" & vbCrLf & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                        str11 = str11 & "WHERE" & vbCrLf & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        ' As above, this ends the scan after the first auto column.
                        z = limit - 1
                    End If
                Next
            Next
        End If

        '----------
        'Add ROWVERSION to UPDATE and SELECT Proc
        '----------
        If strRowVersion <> "" Then
            ' The WHERE line's break is dropped again, as for the parameter list, so the
            ' rowversion test joins the same condition with AND.
            RTSQL.Text = RTSQL.Text.TrimEnd(ControlChars.Cr, ControlChars.Lf)
            str11 = Mid(str11, 1, Len(str11) - 2)

            RTSQL.AppendText(" AND" & vbCrLf)
            str11 = str11 & " AND" & vbCrLf
            RTSQL.AppendText("     [" & strRowVersion & "] = @" & strRowVersion & vbCrLf)
            str11 = str11 & "     [" & strRowVersion & "] = @" & strRowVersion & vbCrLf
        End If

        RTSQL.AppendText("END" & vbCrLf)
        ' str11 ends at END without a line break or GO, while the display adds both.
        str11 = str11 & "END"
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        '----
        'If the Check box is set then display the GRANT access
        '----
        If mCBTB31 = True Then
            ' The grant goes to mUserRole, and str12 is assigned only in this branch.
            RTSQL.AppendText("GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mUpdate & "] TO [" & mUserRole & "]" & vbCrLf)
            RTSQL.AppendText("GO" & vbCrLf)
            '-------------------
            str12 = "GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mUpdate & "] TO [" & mUserRole & "]" & vbCrLf
        End If


    End Sub

End Class

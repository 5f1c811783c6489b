' Generates a T-SQL script that drops, recreates and optionally grants execute on a stored
' procedure that deletes rows from one table, using column metadata held in shared module
' variables. ProcDelete appends each statement to the RTSQL text box with GO separators. Alongside
' that, it builds str13 to str16 with the same statements but without GO. The limitPKey and
' AutoKey values decide which columns become parameters and WHERE conditions: the primary-key
' columns, the first flagged column whose row 5 is 1, or the first flagged column. BrushUp
' releases the shared arrays and then calls CleanUp.
Imports SQL.modVariables

Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects arrTable, limit, limitPKey, AutoKey and the name variables to be filled before the
    ''' call. arrTable is read by column index z: row 1 holds the SQL type name, row 10 the
    ''' parameter name and row 9 the column text used in the WHERE clause.
    ''' </summary>
    Private Sub ProcDelete()
        RTSQL.AppendText("--***********************************************************" & vbCrLf)
        RTSQL.AppendText("--DELETE Stored Procedure for " & strTableU & " table" & vbCrLf)
        RTSQL.AppendText("--***********************************************************" & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        RTSQL.AppendText("USE " & sisDatabase & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)

        ' str13 to str16 each hold one batch without GO, because GO is a separator for client
        ' tools and the server itself does not accept it.
        str13 = "USE " & sisDatabase

        ' The existence check compares the unbracketed name in sysobjects with type 'P', meaning a
        ' stored procedure, while DROP and CREATE use the bracketed name.
        RTSQL.AppendText("IF EXISTS (SELECT name FROM " & mCBTB11 & "sysobjects WHERE name = '" & mAll & strTableU & mDelete & "'  and type = 'P') " & vbCrLf)
        RTSQL.AppendText("DROP PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mDelete & "] " & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)

        str14 = "IF EXISTS (SELECT name FROM " & mCBTB11 & "sysobjects WHERE name = '" & mAll & strTableU & mDelete & "'  and type = 'P') " & vbCrLf
        str14 = str14 & "DROP PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mDelete & "] "

        RTSQL.AppendText("CREATE PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mDelete & "] " & vbCrLf)
        str15 = "CREATE PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mDelete & "] " & vbCrLf
        x = 0

        ' With no primary key and no auto key, only the first column whose row 4 is "Yes" becomes
        ' a parameter. GoTo nxt skips the other columns, and setting z to limit - 1 ends the outer
        ' loop after the match.
        If limitPKey = 0 And AutoKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) <> "Yes" Then GoTo nxt
                    If arrTable(1, z) = "binary" Or arrTable(1, z) = "varbinary" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "char" Or arrTable(1, z) = "nchar" Or arrTable(1, z) = "nvarchar" Or arrTable(1, z) = "varchar" Then
                        ' Sized types get a length in parentheses, capped at 8000. For example,
                        ' varchar with length 10000 is written as varchar(8000), while int is
                        ' written without a length in the Else branch.
                        RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf)
                        str15 = str15 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf
                    Else
                        RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf)
                        str15 = str15 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf
                    End If
                    z = limit - 1
nxt:            Next y
            Next z
        End If

        ' Each primary-key column, in arrTablePKey order, that matches a column whose row 4 is
        ' "Yes" adds one parameter. Every parameter ends in a comma, and the comma after the last
        ' one is cut off afterwards.
        If limitPKey > 0 Then
            x = 0
            For j = 0 To limitPKey - 1
                For k = 0 To 0
                    For z = 0 To limit - 1
                        For y = 0 To 0
                            If arrTable(4, z) = "Yes" And arrTable(0, z) = arrTablePKey(3, j) Then
                                If arrTable(1, z) = "binary" Or arrTable(1, z) = "varbinary" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "char" Or arrTable(1, z) = "nchar" Or arrTable(1, z) = "nvarchar" Or arrTable(1, z) = "varchar" Then
                                    RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," & vbCrLf)
                                    str15 = str15 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," & vbCrLf
                                Else
                                    RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "," & vbCrLf)
                                    str15 = str15 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "," & vbCrLf
                                End If
                            End If
                        Next y
                    Next z
                Next k
            Next j

            ' Drops the comma after the last parameter and the line end after it: the text box is
            ' cut at that comma, however it counts a line end, and str15, which keeps the CR and LF,
            ' by three characters.
            RTSQL.Text = Mid(RTSQL.Text, 1, InStrRev(RTSQL.Text, ",") - 1)
            str15 = Mid(str15, 1, Len(str15) - 3)
            ' The line end removed together with the last comma is put back in both outputs before
            ' AS.
            RTSQL.AppendText(vbCrLf)
            str15 = str15 & vbCrLf
        End If

        ' With an auto key and no primary key, the first flagged column whose row 5 equals 1
        ' becomes the only parameter, and z = limit - 1 stops the scan there.
        If AutoKey > 0 And limitPKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" And arrTable(5, z) = 1 Then
                        If arrTable(1, z) = "binary" Or arrTable(1, z) = "varbinary" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "char" Or arrTable(1, z) = "nchar" Or arrTable(1, z) = "nvarchar" Or arrTable(1, z) = "varchar" Then
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf)
                            str15 = str15 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf
                        Else
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf)
                            str15 = str15 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf
                        End If
                        z = limit - 1
                    End If
                Next y
            Next z
        End If

        RTSQL.AppendText("AS" & vbCrLf)
        str15 = str15 & "AS" & vbCrLf

        RTSQL.AppendText("BEGIN" & vbCrLf)
        str15 = str15 & "BEGIN" & vbCrLf
        RTSQL.AppendText("DELETE FROM " & mCBTB12 & strTableB & vbCrLf)
        str15 = str15 & "DELETE FROM " & mCBTB12 & strTableB & vbCrLf

        ' Each WHERE branch picks the same columns as the matching parameter branch above, so the
        ' two must change together or the procedure would reference an undeclared parameter.
        If limitPKey = 0 And AutoKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) <> "Yes" Then GoTo nq1
                    RTSQL.AppendText("WHERE" & vbCrLf & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                    str15 = str15 & "WHERE" & vbCrLf & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                    z = limit - 1
nq1:            Next y
            Next z
        End If

        If limitPKey > 0 Then
            strTemp1 = ""
            For j = 0 To limitPKey - 1
                For k = 0 To 0
                    For z = 0 To limit - 1
                        For y = 0 To 0
                            If arrTable(4, z) = "Yes" And arrTable(0, z) = arrTablePKey(3, j) Then
                                ' Every condition gets a trailing AND, and the surplus one is cut
                                ' off after the loop.
                                strTemp1 = strTemp1 + "     [" + arrTablePKey(3, j) + "] = @" + arrTable(10, z) + " AND" & vbCrLf
                            End If
                        Next y
                    Next z
                Next k
            Next j

            ' Cutting five characters removes "AND" and the line end but leaves one space, which
            ' Trim then drops. For example, "     [Id] = @Id AND" + CRLF + "     [Code] = @Code
            ' AND" + CRLF becomes "[Id] = @Id AND" + CRLF + "     [Code] = @Code".
            strTemp1 = Mid(strTemp1, 1, Len(strTemp1) - 5)
            RTSQL.AppendText("WHERE" & vbCrLf & "     " & Trim(strTemp1) & vbCrLf)
            str15 = str15 & "WHERE" & vbCrLf & "     " & Trim(strTemp1) & vbCrLf
        End If

        If AutoKey > 0 And limitPKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" And arrTable(5, z) = 1 Then
                        RTSQL.AppendText("WHERE     " & vbCrLf & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                        str15 = str15 & "WHERE     " & vbCrLf & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        z = limit - 1
                    End If
                Next y
            Next z
        End If

        RTSQL.AppendText("END" & vbCrLf)
        str15 = str15 & "END" & vbCrLf
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        ' The GRANT to the role in mUserRole is written only when mCBTB31 is True; otherwise str16
        ' keeps whatever value it had before.
        If mCBTB31 = True Then
            RTSQL.AppendText("GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mDelete & "] TO [" & mUserRole & "]" & vbCrLf)
            RTSQL.AppendText("GO" & vbCrLf)
            str16 = "GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mDelete & "] TO [" & mUserRole & "]" & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Releases the shared metadata arrays and seekField before calling CleanUp, so the next
    ''' generation has to fill them again first.
    ''' </summary>
    Private Sub BrushUp()
        arrTable = Nothing
        arrTablePKey = Nothing
        seekField = Nothing
        CleanUp()
    End Sub

End Class

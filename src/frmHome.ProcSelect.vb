' Writes a T-SQL script that drops and recreates a SELECT stored procedure for the current table,
' shows it in the RTSQL box, and builds the same statements into the form fields str1 to str4. The
' procedure name joins mAll, strTableU and mSelect, with mCBTB11 in front. Column metadata comes
' from arrTable, indexed as (attribute, column), and key names come from arrTablePKey. limitPKey
' and AutoKey choose which columns become parameters and WHERE conditions, and strSearch1 supplies
' the text that sits between BEGIN and those conditions.
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    Private Sub ProcSelect()

        RTSQL.AppendText("--***********************************************************" & vbCrLf)
        RTSQL.AppendText("--SELECT Stored Procedure for " & strTableU & " table" & vbCrLf)
        RTSQL.AppendText("--***********************************************************" & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)

        RTSQL.AppendText("USE " & sisDatabase & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)
        ' The str fields copy the box text but leave out the GO lines, because GO is a batch
        ' separator for SQL client tools and not a T-SQL statement.
        str1 = "USE " & sisDatabase

        ' The check looks in sysobjects for a procedure (type 'P') with the same name, so running
        ' the script again replaces an existing procedure instead of failing on it.
        RTSQL.AppendText("IF EXISTS (SELECT name FROM " & mCBTB11 & "sysobjects WHERE name = " & "'" & mAll & strTableU & mSelect & "'" & "  and type = 'P') " & vbCrLf)
        RTSQL.AppendText("DROP PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mSelect & "] " & vbCrLf)
        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)

        ' str2 holds the check and the DROP as one string, with no line break between them.
        str2 = "IF EXISTS (SELECT name FROM " & mCBTB11 & "sysobjects WHERE name = " & "'" & mAll & strTableU & mSelect & "'" & "  and type = 'P') "
        str2 = str2 & "DROP PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mSelect & "] "

        RTSQL.AppendText("CREATE PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mSelect & "] " & vbCrLf)

        str3 = "CREATE PROCEDURE " & mCBTB11 & "[" & mAll & strTableU & mSelect & "] " & vbCrLf

        ' x stays 0, so each For y = 0 To x and For k = 0 To x loop below runs once per pass of
        ' its outer loop.
        x = 0
        ' With no primary key and no AutoKey, the first column whose attribute 4 is "Yes" becomes
        ' the only parameter. Setting z to limit - 1 makes the For loop step past its end, so it
        ' stops after that match.
        If limitPKey = 0 And AutoKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To x
                    If arrTable(4, z) = "Yes" Then
                        ' Only these types get a length. A stored length above 8000 is written as
                        ' 8000, so a varchar of length 10000 becomes varchar(8000). Other types
                        ' are written without a length.
                        If arrTable(1, z) = "binary" Or arrTable(1, z) = "varbinary" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "char" Or arrTable(1, z) = "nchar" Or arrTable(1, z) = "nvarchar" Or arrTable(1, z) = "varchar" Then
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf)
                            str3 = str3 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf
                        Else
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf)
                            str3 = str3 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf
                        End If
                        z = limit - 1
                    End If
                Next
            Next
        End If

        ' Writes one parameter for each primary-key column, in arrTablePKey order, by matching
        ' arrTable attribute 0 to the key name. Every line ends with a comma, and the last comma
        ' is removed after the loop.
        If limitPKey > 0 Then
            x = 0
            For j = 0 To limitPKey - 1
                For k = 0 To x
                    For z = 0 To limit - 1
                        For y = 0 To x
                            If arrTable(4, z) = "Yes" And arrTable(0, z) = arrTablePKey(3, j) Then
                                If arrTable(1, z) = "binary" Or arrTable(1, z) = "varbinary" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "char" Or arrTable(1, z) = "nchar" Or arrTable(1, z) = "nvarchar" Or arrTable(1, z) = "varchar" Then
                                    RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," & vbCrLf)
                                    str3 = str3 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," & vbCrLf
                                Else
                                    RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "," & vbCrLf)
                                    str3 = str3 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "," & vbCrLf
                                End If
                            End If
                        Next
                    Next
                Next
            Next
            ' Cutting at the last comma drops it and the line break after it, however many
            ' characters the box counts for a line break. The line break is then appended again.
            RTSQL.Text = Mid(RTSQL.Text, 1, InStrRev(RTSQL.Text, ",") - 1)
            ' str3 always ends with a comma and vbCrLf, so cutting three characters removes
            ' exactly those before the line break is added back.
            str3 = Mid(str3, 1, Len(str3) - 3)
            RTSQL.AppendText(vbCrLf)
            str3 = str3 & vbCrLf
        End If

        ' With an AutoKey and no primary key, the parameter is the first "Yes" column whose
        ' attribute 5 is 1. When limitPKey and AutoKey are both set, the primary-key branch is
        ' used instead.
        If AutoKey > 0 And limitPKey = 0 Then
            '-- Set the AutoKey
            For z = 0 To limit - 1
                For y = 0 To x
                    If arrTable(4, z) = "Yes" And arrTable(5, z) = 1 Then
                        If arrTable(1, z) = "binary" Or arrTable(1, z) = "varbinary" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "char" Or arrTable(1, z) = "nchar" Or arrTable(1, z) = "nvarchar" Or arrTable(1, z) = "varchar" Then
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf)
                            str3 = str3 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" & vbCrLf
                        Else
                            RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf)
                            str3 = str3 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & vbCrLf
                        End If
                        z = limit - 1
                    End If
                Next
            Next
        End If

        RTSQL.AppendText("AS" & vbCrLf)
        str3 = str3 & "AS " & vbCrLf

        RTSQL.AppendText("BEGIN" & vbCrLf)
        str3 = str3 & "BEGIN " & vbCrLf

        ' The conditions written next follow strSearch1 directly, with nothing added in between.
        RTSQL.AppendText(strSearch1)
        str3 = str3 & strSearch1

        ' The WHERE conditions use the same three cases as the parameter list, comparing each
        ' column (written from attribute 9) with its parameter.
        If limitPKey = 0 And AutoKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To x
                    If arrTable(4, z) = "Yes" Then
                        RTSQL.AppendText("     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                        str3 = str3 & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        z = limit - 1
                    End If
                Next
            Next
        End If

        If limitPKey > 0 Then
            strTemp1 = ""
            For j = 0 To limitPKey - 1
                For k = 0 To x
                    For z = 0 To limit - 1
                        For y = 0 To x
                            If arrTable(4, z) = "Yes" And arrTable(0, z) = arrTablePKey(3, j) Then
                                ' Each key condition ends in " AND" and a line break, which is
                                ' trimmed from the last one after the loop.
                                strTemp1 = strTemp1 + "     [" + arrTablePKey(3, j) + "] = @" + arrTable(10, z) + " AND" & vbCrLf
                            End If
                        Next
                    Next
                Next
            Next

            ' Cutting five characters removes "AND" and vbCrLf from the last condition. Trim then
            ' removes the leftover space and the first indent, which the "     " prefix puts back.
            ' With keys a and b whose parameters are @pa and @pb, the result is "     [a] = @pa
            ' AND", a line break, then "     [b] = @pb".
            strTemp1 = Mid(strTemp1, 1, Len(strTemp1) - 5)
            RTSQL.AppendText("     " & Trim(strTemp1) & vbCrLf)
            str3 = str3 & "     " & Trim(strTemp1) & vbCrLf
        End If

        If AutoKey > 0 And limitPKey = 0 Then
            '-- Set the AutoKey
            For z = 0 To limit - 1
                For y = 0 To x
                    If arrTable(4, z) = "Yes" And arrTable(5, z) = 1 Then
                        RTSQL.AppendText("     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf)
                        str3 = str3 & "     " & arrTable(9, z) & " = @" & arrTable(10, z) & vbCrLf
                        z = limit - 1
                    End If
                Next
            Next
        End If

        RTSQL.AppendText("END" & vbCrLf)
        ' str3 ends at END with no GO, while the box gets GO and a blank line after it.
        str3 = str3 & "END "

        RTSQL.AppendText("GO" & vbCrLf)
        RTSQL.AppendText(vbCrLf)

        ' The GRANT is written only when mCBTB31 is True. Otherwise str4 keeps whatever value it
        ' held before this call.
        If mCBTB31 = True Then
            RTSQL.AppendText("GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mSelect & "] TO [" & mUserRole & "]" & vbCrLf)
            RTSQL.AppendText("GO" & vbCrLf)

            str4 = "GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mSelect & "] TO [" & mUserRole & "]" & vbCrLf
        End If
    End Sub
End Class

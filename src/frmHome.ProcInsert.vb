' Generates a SQL Server script that drops, recreates and optionally grants an insert stored
' procedure for the current table, writing it into the RTSQL box. As it goes, it stores the same
' statements in str5 through str8 as separate strings, without the GO lines. The procedure is
' named from mAll, strTableU and mInsert. Its parameters come from the column rows of arrTable,
' and strFields and strFields1 are read as ready-made text for the column and value lists.
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region " Creating Insert of Stored Procedure "

    ''' <summary>
    ''' Each batch in RTSQL ends with a GO line. GO is a batch separator for client tools rather
    ''' than T-SQL, which is why the str fields leave it out.
    ''' </summary>
    Private Sub ProcInsert()
        RTSQL.AppendText("--***********************************************************" + vbNewLine)
        RTSQL.AppendText("--INSERT Stored Procedure for " & strTableU & " table" + vbNewLine)
        RTSQL.AppendText("--***********************************************************" + vbNewLine)
        RTSQL.AppendText("GO" + vbNewLine)
        RTSQL.AppendText(vbNewLine)

        RTSQL.AppendText("USE " & sisDatabase + vbNewLine)
        RTSQL.AppendText("GO" + vbNewLine)
        RTSQL.AppendText(vbNewLine)

        str5 = "USE " & sisDatabase

        ' A procedure of type 'P' with the same name is dropped first, so the CREATE that follows
        ' doesn't fail when the script is run again.
        RTSQL.AppendText("IF EXISTS (SELECT name FROM " + mCBTB11 + "sysobjects WHERE name = '" + mAll + strTableU & mInsert & "' and type = 'P') " + vbNewLine)
        RTSQL.AppendText("DROP PROCEDURE " + mCBTB11 + "[" + mAll + strTableU & mInsert & "] " + vbNewLine)
        RTSQL.AppendText("GO" + vbNewLine)
        RTSQL.AppendText(vbNewLine)

        str6 = "IF EXISTS (SELECT name FROM " + mCBTB11 & "sysobjects WHERE name = '" + mAll + strTableU & mInsert & "'  and type = 'P') "
        str6 = str6 & "DROP PROCEDURE " + mCBTB11 + "[" + mAll + strTableU & mInsert & "] "

        RTSQL.AppendText("CREATE PROCEDURE " + mCBTB11 + "[" + mAll + strTableU & mInsert & "] " + vbNewLine)

        str7 = "CREATE PROCEDURE " + mCBTB11 + "[" + mAll + strTableU & mInsert & "] " + vbNewLine

        ' x counts every column marked "Yes", so the last one can be found by comparing x with
        ' fldCount.
        x = 0

        For z = 0 To limit - 1

            ' This inner loop runs exactly once for each column.
            For y = 0 To 0

                If arrTable(4, z) = "Yes" Then

                    x += 1

                    ' Columns whose arrTable(5, z) is 1 get no parameter, but they have already
                    ' been counted in x above.
                    If arrTable(5, z) <> 1 Then
                        ' Parameters are separated by commas. The column at which x equals
                        ' fldCount is written without one.
                        If x <> fldCount Then
                            ' These types take a length, capped at 8000. For example, a varchar
                            ' column named Name with length 50 gives "@Name varchar(50),", and a
                            ' length of 10000 gives "(8000)".
                            If arrTable(1, z) = "binary" Or arrTable(1, z) = "varbinary" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "char" Or arrTable(1, z) = "nchar" Or arrTable(1, z) = "nvarchar" Or arrTable(1, z) = "varchar" Then
                                RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," + vbNewLine)

                                str7 = str7 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")," + vbNewLine
                            Else
                                ' Any other type is written bare, as in "@Qty int,".
                                RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "," + vbNewLine)

                                str7 = str7 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "," + vbNewLine
                            End If
                        Else
                            If arrTable(1, z) = "binary" Or arrTable(1, z) = "varbinary" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "char" Or arrTable(1, z) = "nchar" Or arrTable(1, z) = "nvarchar" Or arrTable(1, z) = "varchar" Then
                                RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" + vbNewLine)

                                str7 = str7 & "     @" & arrTable(10, z) & " " & arrTable(1, z) & "(" & IIf(arrTable(2, z) > 8000, 8000, arrTable(2, z)) & ")" + vbNewLine
                            Else
                                RTSQL.AppendText("     @" & arrTable(10, z) & " " & arrTable(1, z) + vbNewLine)

                                str7 = str7 & "     @" & arrTable(10, z) & " " & arrTable(1, z) + vbNewLine
                            End If
                        End If

                    End If

                End If

            Next
        Next

        RTSQL.AppendText("AS" + vbNewLine)

        str7 = str7 & "AS" & vbNewLine

        RTSQL.AppendText("BEGIN" + vbNewLine)

        str7 = str7 & "BEGIN" & vbNewLine

        ' The target table is strTableB with the mCBTB12 prefix, whereas the procedure name above
        ' uses strTableU.
        RTSQL.AppendText("INSERT " & mCBTB12 & strTableB & vbNewLine)

        str7 = str7 & "INSERT " & mCBTB12 & strTableB & vbNewLine

        RTSQL.AppendText("(" + vbNewLine)

        RTSQL.AppendText(strFields & vbNewLine)

        RTSQL.AppendText(")" + vbNewLine)

        RTSQL.AppendText("VALUES" + vbNewLine)

        RTSQL.AppendText("(" + vbNewLine)

        RTSQL.AppendText(strFields1 & vbNewLine)

        RTSQL.AppendText(")" + vbNewLine)

        RTSQL.AppendText("END" + vbNewLine)

        RTSQL.AppendText("GO" & vbNewLine)

        RTSQL.AppendText(vbNewLine)

        ' This completes str7 with the same INSERT body already written to RTSQL, ending at END
        ' with no GO.
        str7 = str7 & "(" & vbNewLine
        str7 = str7 & strFields & vbNewLine
        str7 = str7 & ")" & vbNewLine
        str7 = str7 & "VALUES" & vbNewLine
        str7 = str7 & "(" & vbNewLine
        str7 = str7 & strFields1 & vbNewLine
        str7 = str7 & ")" & vbNewLine
        str7 = str7 & "END"

        ' The GRANT to mUserRole is added only when mCBTB31 is True. Otherwise str8 is not
        ' assigned here and keeps its earlier value.
        If mCBTB31 = True Then
            RTSQL.AppendText("GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mInsert & "] TO [" & mUserRole & "]" + vbNewLine)
            RTSQL.AppendText("GO" + vbNewLine)

            str8 = "GRANT EXECUTE ON " & mCBTB11 & "[" & mAll & strTableU & mInsert & "] TO [" & mUserRole & "]" + vbNewLine
        End If

    End Sub

#End Region

End Class

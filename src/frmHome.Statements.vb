' Builds SQL statement templates for the chosen table and appends them to the RTSQL text box, with
' `<>` as the placeholder for each value. SELECT, view and DELETE text comes from strings prepared
' elsewhere on the form. INSERT and UPDATE text is built here by walking arrTable, where column 4
' marks a selected column, column 1 holds its data type and column 5 flags a column to leave out
' of the value list. Callers must fill arrTable, limit, fldCount and the key counts before calling
' any of these methods.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses the "1" variants of the search and field strings, unlike StatView.
    ''' </summary>
    Private Sub StatSelect()

        RTSQL.AppendText(strSearch1)
        RTSQL.AppendText(strChkFields1 & vbCrLf)

    End Sub
    ''' <summary>
    ''' Same shape as StatSelect but appends strSearch and strChkFields.
    ''' </summary>
    Private Sub StatView()

        RTSQL.AppendText(strSearch)
        RTSQL.AppendText(strChkFields & vbCrLf)

    End Sub
    Private Sub StatInsert()

        ' The table name is mCBTB12 followed directly by strTableB, with no separator added here.
        RTSQL.AppendText("INSERT INTO " & mCBTB12 & strTableB & vbCrLf)
        RTSQL.AppendText("(" & vbCrLf)
        RTSQL.AppendText(strFields & vbCrLf)
        RTSQL.AppendText(")" & vbCrLf)
        RTSQL.AppendText("VALUES" & vbCrLf)
        RTSQL.AppendText("(" & vbCrLf)

        ' x counts selected rows, including flagged ones, so it can be compared with fldCount to
        ' find the last selected column.
        x = 0
        ' The inner y loop runs once, so each arrTable row is visited one time.
        For z = 0 To limit - 1
            For y = 0 To 0
                If arrTable(4, z) = "Yes" Then
                    x += 1
                    ' Rows with column 5 equal to 1 get no value placeholder.
                    If arrTable(5, z) <> 1 Then
                        ' Only the value for the fldCount-th selected row is written without a
                        ' trailing comma.
                        If x = fldCount Then
                            ' Numeric SQL types get a bare `<>`, and every other type gets a
                            ' quoted `'<>'`.
                            If arrTable(1, z) = "bigint" Or arrTable(1, z) = "decimal" Or arrTable(1, z) = "float" Or arrTable(1, z) = "int" Or _
                            arrTable(1, z) = "money" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "real" Or arrTable(1, z) = "smallint" Or _
                            arrTable(1, z) = "smallmoney" Or arrTable(1, z) = "tinyint" Then
                                RTSQL.AppendText("     <>" & vbCrLf)
                            Else
                                RTSQL.AppendText("     '<>'" & vbCrLf)
                            End If
                        Else
                            If arrTable(1, z) = "bigint" Or arrTable(1, z) = "decimal" Or arrTable(1, z) = "float" Or arrTable(1, z) = "int" Or _
                            arrTable(1, z) = "money" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "real" Or arrTable(1, z) = "smallint" Or _
                            arrTable(1, z) = "smallmoney" Or arrTable(1, z) = "tinyint" Then
                                RTSQL.AppendText("     <>," & vbCrLf)
                            Else
                                RTSQL.AppendText("     '<>'," & vbCrLf)
                            End If
                        End If
                    End If
                End If
            Next
        Next
        RTSQL.AppendText(")" & vbCrLf)

    End Sub
    Private Sub StatUpdate()

        ' The SET list uses the same selection, comma and quoting rules as StatInsert, naming each
        ' column by its arrTable column 9 text.
        RTSQL.AppendText("UPDATE " & mCBTB12 & strTableB & vbCrLf)
        RTSQL.AppendText("SET" & vbCrLf)

        x = 0
        For z = 0 To limit - 1
            For y = 0 To 0
                If arrTable(4, z) = "Yes" Then
                    x += 1
                    If arrTable(5, z) <> 1 Then
                        If x = fldCount Then
                            If arrTable(1, z) = "bigint" Or arrTable(1, z) = "decimal" Or arrTable(1, z) = "float" Or arrTable(1, z) = "int" Or _
                            arrTable(1, z) = "money" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "real" Or arrTable(1, z) = "smallint" Or _
                            arrTable(1, z) = "smallmoney" Or arrTable(1, z) = "tinyint" Then
                                RTSQL.AppendText("     " & arrTable(9, z) & " = <>" & vbCrLf)
                            Else
                                RTSQL.AppendText("     " & arrTable(9, z) & " = '<>'" & vbCrLf)
                            End If
                        Else
                            If arrTable(1, z) = "bigint" Or arrTable(1, z) = "decimal" Or arrTable(1, z) = "float" Or arrTable(1, z) = "int" Or _
                            arrTable(1, z) = "money" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "real" Or arrTable(1, z) = "smallint" Or _
                            arrTable(1, z) = "smallmoney" Or arrTable(1, z) = "tinyint" Then
                                RTSQL.AppendText("     " & arrTable(9, z) & " = <>," & vbCrLf)
                            Else
                                RTSQL.AppendText("     " & arrTable(9, z) & " = '<>'," & vbCrLf)
                            End If
                        End If
                    End If
                End If
            Next
        Next
        ' With no key entries and AutoKey at zero, the first selected column becomes the WHERE
        ' condition.
        If limitPKey = 0 And AutoKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" Then
                        If arrTable(1, z) = "bigint" Or arrTable(1, z) = "decimal" Or arrTable(1, z) = "float" Or arrTable(1, z) = "int" Or _
                        arrTable(1, z) = "money" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "real" Or arrTable(1, z) = "smallint" Or _
                        arrTable(1, z) = "smallmoney" Or arrTable(1, z) = "tinyint" Then
                            RTSQL.AppendText("WHERE" & vbCrLf & "     " & arrTable(9, z) & " = <>" & vbCrLf)
                        Else
                            RTSQL.AppendText("WHERE" & vbCrLf & "     " & arrTable(9, z) & " = '<>'" & vbCrLf)
                        End If
                        ' Setting z to the loop's upper bound makes the For end after this first
                        ' match.
                        z = limit - 1
                    End If
                Next
            Next
        End If
        ' When key entries exist, this branch is used even if AutoKey is also set.
        If limitPKey > 0 Then
            strTemp = ""
            For j = 0 To limitPKey - 1
                For k = 0 To 0
                    For z = 0 To limit - 1
                        For y = 0 To 0
                            ' A key entry only contributes a condition if a selected arrTable row
                            ' has the same name in column 0.
                            If arrTable(4, z) = "Yes" And arrTable(0, z) = arrTablePKey(3, j) Then
                                If arrTable(1, z) = "bigint" Or arrTable(1, z) = "decimal" Or arrTable(1, z) = "float" Or arrTable(1, z) = "int" Or _
                                arrTable(1, z) = "money" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "real" Or arrTable(1, z) = "smallint" Or _
                                arrTable(1, z) = "smallmoney" Or arrTable(1, z) = "tinyint" Then
                                    ' Each condition ends in " AND" plus a line break, which is
                                    ' six characters in all.
                                    strTemp = strTemp + "     [" + arrTablePKey(3, j) + "] = <> AND" + vbCrLf
                                Else
                                    strTemp = strTemp + "     [" + arrTablePKey(3, j) + "] = '<>' AND" + vbCrLf
                                End If
                            End If
                        Next
                    Next
                Next
            Next
            ' Dropping five characters removes "AND" and the line break but leaves the space. For
            ' example, "     [Id] = <> AND" followed by a line break becomes "     [Id] = <> ",
            ' and Trim then gives "[Id] = <>". At least one condition must have been built, or the
            ' length passed to Mid is negative.
            strTemp = Mid(strTemp, 1, Len(strTemp) - 5)
            RTSQL.AppendText("WHERE" & vbCrLf & "     " & Trim(strTemp))
        End If
        ' This branch applies only when there are no key entries. It uses the first selected row
        ' with column 5 equal to 1.
        If AutoKey > 0 And limitPKey = 0 Then
            For z = 0 To limit - 1
                For y = 0 To 0
                    If arrTable(4, z) = "Yes" And arrTable(5, z) = 1 Then
                        If arrTable(1, z) = "bigint" Or arrTable(1, z) = "decimal" Or arrTable(1, z) = "float" Or arrTable(1, z) = "int" Or _
                        arrTable(1, z) = "money" Or arrTable(1, z) = "numeric" Or arrTable(1, z) = "real" Or arrTable(1, z) = "smallint" Or _
                        arrTable(1, z) = "smallmoney" Or arrTable(1, z) = "tinyint" Then
                            RTSQL.AppendText("WHERE" & vbCrLf & "     " & arrTable(9, z) & " = <>" & vbCrLf)
                        Else
                            RTSQL.AppendText("WHERE" & vbCrLf & "     " & arrTable(9, z) & " = '<>'" & vbCrLf)
                        End If
                        z = limit - 1
                    End If
                Next
            Next
        End If

    End Sub
    Private Sub StatDelete()

        ' The WHERE body reuses strChkFields1, the same text that StatSelect appends.
        RTSQL.AppendText("DELETE FROM " & mCBTB12 & strTableB & vbCrLf)
        RTSQL.AppendText("WHERE" & vbCrLf)
        RTSQL.AppendText(strChkFields1 & vbCrLf)

    End Sub

End Class

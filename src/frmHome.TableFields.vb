' Loads the column layout of a chosen SQL Server table or view into the chkMaster checklist and
' into arrays shared with the rest of the form. SetMasterDBConnection builds master-database
' connection strings. SetUserDBConnection then rebuilds ConnectionString for the picked database,
' using the credential style named in HoldString. Picking a table in cmbMaster clears the UI and
' derives bracketed and underscored table names. It then reads primary key rows into arrTablePKey,
' calls fillChkMaster to fill arrTable and strRowVersion, and finally calls getFKey. The count of
' loaded columns, kept in limit, bounds the select-all and clear-all buttons.
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region "Connection String Stuff..."
    ''' <summary>
    ''' Builds three master-database connection strings and starts with the integrated-security
    ''' one; getSQLDatabases falls back to the others. HoldString records the one in use so
    ''' SetUserDBConnection can rebuild the same kind of string for the chosen database.
    ''' </summary>
    Private Sub SetMasterDBConnection()
        'Setup the Connection String to retrieve Database information...
        REMOTE_SQL_CONNECTION_STRING = "Provider=sqloledb;" & _
        "Data Source=" & cmbServer.Text & ",1433;" & _
        "Network Library=DBMSSOCN;" & _
        "Initial Catalog=master;" & _
        "User ID=" & txtLogin.Text & ";" & _
        "Password=" & txtLoginPwd.Text & ";"

        ' Unlike the remote variant, this one gives no port or network library, so the provider's
        ' defaults decide how to reach the server.
        SQL_CONNECTION_STRING = "Provider=sqloledb;" & _
        "Data Source=" & cmbServer.Text & ";" & _
        "Initial Catalog=master;" & _
        "User ID=" & txtLogin.Text & ";" & _
        "Password=" & txtLoginPwd.Text & ";"

        ' Integrated security signs in as the current Windows account, so txtLogin and txtLoginPwd
        ' play no part in this string.
        MSDE_CONNECTION_STRING = "Provider=sqloledb;" & _
        "Data Source=" & cmbServer.Text & ";" & _
        "Initial Catalog=master;" & _
        "Integrated Security=SSPI;"

        ConnectionString = MSDE_CONNECTION_STRING
        ' HoldString holds the variable's name as plain text, and SetUserDBConnection matches it
        ' literally; a value equal to none of the three names leaves ConnectionString unchanged
        ' there.
        HoldString = "MSDE_CONNECTION_STRING"
    End Sub
    ''' <summary>
    ''' Needs HoldString set and a database chosen; if cmbDatabase has no selection, SelectedItem is
    ''' Nothing and VB concatenation turns it into an empty Initial Catalog value.
    ''' </summary>
    Private Sub SetUserDBConnection()
        'Setup the Connection String to use after we get the Database Name...
        If HoldString = "REMOTE_SQL_CONNECTION_STRING" Then
            ' Same shape as REMOTE_SQL_CONNECTION_STRING, keeping port 1433 and the DBMSSOCN TCP
            ' library, with only the catalog swapped.
            ConnectionString = "Provider=sqloledb;" & _
                                "Data Source=" & cmbServer.Text & ",1433;" & _
                                "Network Library=DBMSSOCN;" & _
                                "Initial Catalog=" & _
                                cmbDatabase.SelectedItem & ";" & _
                                "User ID=" & txtLogin.Text & ";" & _
                                "Password=" & txtLoginPwd.Text & ";"
        End If

        If HoldString = "SQL_CONNECTION_STRING" Then
            ConnectionString = "Provider=sqloledb;" & _
                                "Data Source=" & cmbServer.Text & ";" & _
                                "Initial Catalog=" & _
                                cmbDatabase.SelectedItem & ";" & _
                                "User ID=" & txtLogin.Text & ";" & _
                                "Password=" & txtLoginPwd.Text & ";"
        End If

        If HoldString = "MSDE_CONNECTION_STRING" Then
            ConnectionString = "Provider=sqloledb;" & _
                                "Data Source=" & cmbServer.Text & ";" & _
                                "Initial Catalog=" & _
                                cmbDatabase.SelectedItem & ";" & _
                                "Integrated Security=SSPI;"
        End If

    End Sub

    ''' <summary>
    ''' Runs one column query twice: the first pass fills chkMaster and counts rows into limit, and
    ''' the second copies each row into arrTable. Each property goes in the first index and each
    ''' column in the second, x. Needs strTable and ConnectionString set beforehand.
    ''' </summary>
    Private Sub fillChkMaster()

        '-----------------------------------------
        mySelectQuery = "SELECT syscolumns.name AS FieldName, " & _
                        "systypes.name AS FieldType, " & _
                        "syscolumns.Prec as Length, " & _
                        "syscolumns.isnullable as IsNul,  " & _
                        "'No' AS fldStatus, " & _
                        "syscolumns.colstat, " & _
                        "'No' AS fkey, " & _
                        "'' AS PKTable, " & _
                        "'' AS PKColumn,  " & _
                        "syscolumns.name  AS FieldNameB, " & _
                        "syscolumns.name AS FieldNameU, " & _
                        "'' AS FKDisplayColumn, " & _
                        "0 as limitSort, " & _
                        "0 as displaySort, " & _
                        "'No' AS FKAdditionalDisplayColumn, " & _
                        "sysproperties.Value FROM sysobjects INNER JOIN syscolumns ON sysobjects.id = syscolumns.id " & _
                        "INNER JOIN systypes ON syscolumns.xtype = systypes.xtype LEFT JOIN sysproperties on " & _
                        "sysproperties.id = syscolumns.id AND sysproperties.smallid = syscolumns.colid " & _
                        "AND sysproperties.name = 'MS_Description' WHERE (sysobjects.name = ?) " & _
                        "AND (sysobjects.xtype = 'U' OR sysobjects.xtype = 'V') AND (systypes.name <> 'sysname') " & _
                        "AND (systypes.status <= 2) " & _
                        "AND (systypes.xusertype <= 256) AND (systypes.name <> 'timestamp') ORDER BY syscolumns.colorder"

        myOleDbConnection = New System.Data.OleDb.OleDbConnection(ConnectionString)

        myOleDbCommand = New System.Data.OleDb.OleDbCommand(mySelectQuery, myOleDbConnection)
        ' OleDb binds by the position of each ? placeholder, so the name "@table" is not used for
        ' matching; only the order of added parameters counts.
        myOleDbCommand.Parameters.AddWithValue("@table", strTable)

        Try
            myOleDbConnection.Open()
            myDataReader = myOleDbCommand.ExecuteReader

            limit = 0
            While myDataReader.Read()
                chkMaster.Items.Add(myDataReader("FieldName"))
                limit = limit + 1
            End While

        Catch exError As Exception
            ' Errors are only written to the console, so the method carries on with whatever rows
            ' were read before the failure.
            Console.Write(exError.ToString())
        Finally
            If Not myDataReader Is Nothing Then
                myDataReader.Close()
            End If
            If myOleDbConnection.State = ConnectionState.Open Then
                myOleDbConnection.Close()
            End If
        End Try

        '----------------------------------------------------------------------------------------
        'Get information about the database itself.

        myOleDbConnection = New System.Data.OleDb.OleDbConnection(ConnectionString)
        myOleDbCommand = New System.Data.OleDb.OleDbCommand(mySelectQuery, myOleDbConnection)
        myOleDbCommand.Parameters.AddWithValue("@table", strTable)

        Try
            myOleDbConnection.Open()
            myDataReader = myOleDbCommand.ExecuteReader
            x = 0

            While myDataReader.Read()

                ' Field-name and other text values are stored as returned; numeric ones go through
                ' Str, which pads non-negative numbers with a leading space, e.g. Str(50) gives "
                ' 50".
                arrTable(0, x) = myDataReader("FieldName")
                arrTable(1, x) = myDataReader("FieldType")
                arrTable(2, x) = Str(myDataReader("Length"))
                arrTable(3, x) = Str(myDataReader("IsNul"))
                arrTable(4, x) = myDataReader("fldStatus")
                arrTable(5, x) = Str(myDataReader("colstat"))
                arrTable(6, x) = myDataReader("fkey")
                arrTable(7, x) = myDataReader("PKTable")
                arrTable(8, x) = myDataReader("PKColumn")
                arrTable(9, x) = myDataReader("FieldNameB")  'Field Name with embeded blanks
                arrTable(10, x) = myDataReader("FieldNameU") 'Field Name with embeded underscores
                arrTable(11, x) = myDataReader("FKDisplayColumn")
                arrTable(12, x) = Str(myDataReader("limitSort"))
                arrTable(13, x) = Str(myDataReader("displaySort"))
                arrTable(14, x) = myDataReader("FKAdditionalDisplayColumn")
                arrTable(15, x) = myDataReader("Value")
                x = x + 1
            End While

        Catch exError As Exception
            Console.Write(exError.ToString())
        Finally
            If Not myDataReader Is Nothing Then
                myDataReader.Close()
            End If
            If myOleDbConnection.State = ConnectionState.Open Then
                myOleDbConnection.Close()
            End If
        End Try

        'Valid the data an insert defaults...
        AutoKey = 0

        ' Relies on both passes returning the same number of rows, since limit comes from the
        ' first pass and arrTable from the second.
        For x = 0 To limit - 1

            ' This inner loop runs exactly once per column.
            For y = 0 To 0

                ' colstat was stored as padded text such as " 1"; the comparison with the number 1
                ' converts it back, so each column whose colstat is 1 adds one to AutoKey.
                If arrTable(5, x) = 1 Then 'This is an auto key
                    AutoKey = AutoKey + 1
                End If

                ' 1073741823 is the largest ntext length in characters, used because the query's
                ' Prec gives none for ntext.
                If arrTable(1, x) = "ntext" Then 'Strange, ntext doesn't give a length so give it one... what about (image?)
                    arrTable(2, x) = "1073741823"
                End If

                ' These overrides are written without Str's leading space, unlike the lengths kept
                ' from the query.
                If arrTable(1, x) = "text" Or arrTable(1, x) = "image" Then
                    arrTable(2, x) = "10"
                End If

                If arrTable(1, x) = "datetime" Or arrTable(1, x) = "smalldatetime" Then
                    arrTable(2, x) = "10"
                End If

                ' Brackets let names with spaces be used in SQL, e.g. "Order Date" becomes "[Order
                ' Date]".
                arrTable(9, x) = "[" & Trim(arrTable(9, x)) & "]"

                'Format the datafield name (cntrxName?) for cntrols like
                'txtxName, or chkxName
                strTemp = ""
                ' Walks the trimmed name one character at a time, turning each space into an
                ' underscore, e.g. "Order Date" becomes "Order_Date".
                For z = 1 To Len(Trim(arrTable(0, x)))
                    chrHld = Mid(Trim(arrTable(0, x)), z, 1)
                    If chrHld = " " Then
                        strTemp = strTemp & "_"
                    Else
                        strTemp = strTemp & chrHld
                    End If
                Next
                arrTable(10, x) = strTemp   'Field Name with embeded underscores

                ' Both sort positions start at the column's own position, replacing the zero that
                ' came from the query.
                arrTable(12, x) = x
                arrTable(13, x) = x

                ' The DBNull test comes first so the empty-string comparison never sees DBNull.
                ' Either way, a missing description falls back to the field name.
                If arrTable(15, x) Is DBNull.Value Then
                    arrTable(15, x) = arrTable(0, x)
                Else
                    If arrTable(15, x) = "" Then
                        arrTable(15, x) = arrTable(0, x)
                    End If
                End If

            Next y
        Next x

        'Get information about the database itself.
        '-----------------------------------------
        strTemp = ""
        ' Stays empty when the table has no timestamp column.
        strRowVersion = ""

        ' Same joins and filters as the column query, except it keeps only timestamp columns.
        mySelectQuery = "SELECT syscolumns.name AS FieldName " & _
                        "FROM sysobjects INNER JOIN syscolumns ON sysobjects.id = syscolumns.id " & _
                        "INNER JOIN systypes ON syscolumns.xtype = systypes.xtype LEFT JOIN sysproperties on " & _
                        "sysproperties.id = syscolumns.id AND sysproperties.smallid = syscolumns.colid " & _
                        "AND sysproperties.name = 'MS_Description' WHERE (sysobjects.name = ?) " & _
                        "AND (sysobjects.xtype = 'U' OR sysobjects.xtype = 'V') AND (systypes.name <> 'sysname') " & _
                        "AND (systypes.status <= 2) " & _
                        "AND (systypes.xusertype <= 256) AND (systypes.name = 'timestamp') ORDER BY syscolumns.colorder"

        myOleDbConnection = New System.Data.OleDb.OleDbConnection(ConnectionString)
        myOleDbCommand = New System.Data.OleDb.OleDbCommand(mySelectQuery, myOleDbConnection)
        myOleDbCommand.Parameters.AddWithValue("@table", strTable)

        Try
            myOleDbConnection.Open()
            myDataReader = myOleDbCommand.ExecuteReader

            While myDataReader.Read()
                ' If several rows come back, the last one wins.
                strRowVersion = myDataReader("FieldName")
            End While

        Catch exError As Exception
            Console.Write(exError.ToString())
        Finally
            If Not myDataReader Is Nothing Then
                myDataReader.Close()
            End If
            If myOleDbConnection.State = ConnectionState.Open Then
                myOleDbConnection.Close()
            End If
        End Try

        '----------------------------------------------------------------------------------------

    End Sub

    Private Sub cmbMaster_SelectedIndexChanged(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles cmbMaster.SelectedIndexChanged

        'Clear some stuff..
        Cursor = Cursors.WaitCursor
        ' Clearing chkMaster here keeps its item indexes in step with the new limit set by
        ' fillChkMaster.
        chkMaster.Items.Clear()
        RTSQL.Clear()
        btnExecute.Enabled = False

        'Get the table name
        strTable = sender.text
        ' strTableB brackets the raw name, e.g. "Order Items" becomes "[Order Items]". strTableU
        ' below gets the trimmed name with each space turned into an underscore, e.g.
        ' "Order_Items".
        strTableB = "[" + sender.text + "]"
        strTableU = ""

        'Format the table name (cntrxName?) for cntrols like
        'txtxName, or chkxName
        For z = 1 To Len(Trim(sender.text))
            chrHld = Mid(Trim(sender.text), z, 1)
            If chrHld = " " Then
                strTableU = strTableU & "_"
            Else
                strTableU = strTableU & chrHld
            End If
        Next

        '-----------------------------------------
        'Fill the Primary Key array with the information about the database itself.

        myOleDbConnection = New System.Data.OleDb.OleDbConnection(ConnectionString)
        ' sp_pkeys returns one row for each primary key column, with KEY_SEQ giving its place
        ' within the key.
        myOleDbCommand = New System.Data.OleDb.OleDbCommand("sp_pkeys", myOleDbConnection)
        myOleDbCommand.CommandType = System.Data.CommandType.StoredProcedure
        myOleDbCommand.Parameters.Add("@table_name", strTable)

        Try
            myOleDbConnection.Open()
            myDataReader = myOleDbCommand.ExecuteReader

            ' The first execution only counts key rows; the reader is then closed and the command
            ' run again to fill the array.
            limitPKey = 0
            While myDataReader.Read()
                limitPKey = limitPKey + 1
            End While

        Catch exError As Exception
            Console.Write(exError.ToString())
        Finally
            If Not myDataReader Is Nothing Then
                myDataReader.Close()
            End If
            If myOleDbConnection.State = ConnectionState.Open Then
                myOleDbConnection.Close()
            End If
        End Try

        ' This second run is outside any Try, so an exception here propagates out of the handler.
        myOleDbConnection.Open()
        myDataReader = myOleDbCommand.ExecuteReader

        ' With no keys the reader is opened and closed without being read.
        If limitPKey > 0 Then 'No need to run this if there are no Primary Keys
            x = 0
            While myDataReader.Read()

                ' arrTablePKey is indexed (property, key column); for a two-column key, x takes
                ' the values 0 and 1.
                arrTablePKey(0, x) = myDataReader("TABLE_QUALIFIER")
                arrTablePKey(1, x) = myDataReader("TABLE_OWNER")
                arrTablePKey(2, x) = myDataReader("TABLE_NAME")
                arrTablePKey(3, x) = myDataReader("COLUMN_NAME")
                ' Str pads the sequence number, so KEY_SEQ 1 is stored as " 1".
                arrTablePKey(4, x) = Str(myDataReader("KEY_SEQ"))
                arrTablePKey(5, x) = myDataReader("PK_NAME")

                x = x + 1

            End While
        End If
        myDataReader.Close()
        myOleDbConnection.Close()

        ' Primary key data is loaded before the column metadata, and foreign key data after it.
        fillChkMaster()

        'Get Foreign Key info
        getFKey()

        ' btnExecute was disabled at the start; only btnGenerate is enabled again once loading
        ' ends.
        btnGenerate.Enabled = True
        Cursor = Cursors.Default

    End Sub

#End Region

    '-------- Selection Button Events -------------------------
    Private Sub btnSelectAllM_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles btnSelectAllM.Click

        ' limit matches the number of items fillChkMaster added; when it is 0 the loop does
        ' nothing.
        For x = 0 To limit - 1
            chkMaster.SetItemChecked(x, True)
        Next

    End Sub

    Private Sub btnClearAllM_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles btnClearAllM.Click

        ' Uses the same limit bound as select-all, unchecking each loaded column.
        For x = 0 To limit - 1
            chkMaster.SetItemChecked(x, False)
        Next

    End Sub
End Class

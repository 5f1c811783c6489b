' Walks the user through a fixed sequence on the main form: pick a SQL Server and login, list its
' databases, pick one to list its user tables, then run prepared scripts against it. Text typed
' into the server, login, password and database boxes is copied into shared fields as it changes.
' Every query routine builds a fresh OleDb connection from ConnectionString, shares the
' myOleDbConnection, myOleDbCommand and myDataReader fields, and closes them in a Finally block.
' Choices are stored with SaveSetting and restored on load, and missing script defaults are
' written then. btnExecute_Click feeds the prepared statements str1 to str20 one at a time through
' ExecuteProc, which counts failures in d1.
Imports Microsoft.Win32
Imports System.Data.OleDb


Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the table name, column checklist and generated script, and disables Generate and
    ''' Execute so nothing acts on a stale selection. Setting limit to 0 makes getFKey scan no
    ''' arrTable rows until the array is filled again.
    ''' </summary>
    Private Sub CleanUp()
        cmbMaster.Text = String.Empty
        chkMaster.Items.Clear()
        btnGenerate.Enabled = False
        RTSQL.Text = ""
        btnExecute.Enabled = False
        limit = 0
    End Sub

    Private Sub cmbServer_TextChanged(ByVal sender As Object, _
   ByVal e As EventArgs) Handles cmbServer.TextChanged
        ' sender is read late-bound, so this needs Option Strict Off; sisDataSource follows every
        ' keystroke.
        sisDataSource = sender.text
    End Sub

    Private Sub btnServerLogin_Click(ByVal sender As Object, _
         ByVal e As EventArgs) Handles btnServerLogin.Click
        Me.Cursor = Cursors.WaitCursor
        ' getSQLDatabases reports its own errors by message box and returns, so the server and
        ' login below are saved even when listing fails.
        getSQLDatabases()
        SaveSetting("ObdaTor", "Settings", "Server", cmbServer.Text)
        SaveSetting("ObdaTor", "Settings", "Login", txtLogin.Text)

        Me.Cursor = Cursors.Default
        ' Database selection opens up only when at least one database name came back.
        If cmbDatabase.Items.Count > 0 Then
            btnDatabase.Enabled = True
        End If
        cmbDatabase.Focus()
    End Sub

    Private Sub PopulateTable()
        'Cleaning cmbMaster table and chkMaster checklist
        cmbMaster.Items.Clear()
        chkMaster.Items.Clear()
        'Clearing Buttons Active and Text field
        btnGenerate.Enabled = False
        RTSQL.Text = ""
        btnExecute.Enabled = False

        ' Lists user tables (xtype 'U') from the sysobjects catalog, sorted by name; TOP 100
        ' PERCENT keeps every row.
        mySelectQuery = "SELECT TOP 100 PERCENT name as TableName FROM sysobjects " & _
        " WHERE sysobjects.xtype = 'U' ORDER BY sysobjects.name"

        ' btnDatabase_Click calls SetUserDBConnection just before this, so ConnectionString is set
        ' for the chosen database by then.
        myOleDbConnection = New OleDbConnection(ConnectionString)
        myOleDbCommand = New OleDbCommand(mySelectQuery, myOleDbConnection)

        Try
            myOleDbConnection.Open()

            myDataReader = myOleDbCommand.ExecuteReader()
            Do While myDataReader.Read()
                cmbMaster.Items.Add(myDataReader.GetString(0))
            Loop

        Catch ex As Exception
            ' Errors only reach the console, so on failure the table list just stays empty.
            Console.Write(ex.ToString)

        Finally

            If Not (myDataReader Is Nothing) Then
                myDataReader.Close()
            End If
            If (myOleDbConnection.State = ConnectionState.Open) Then
                myOleDbConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Tries connection strings in a fallback chain, MSDE then SQL then remote, moving one step per
    ''' OleDbException until sp_databases succeeds. HoldString records the name of the string now in
    ''' use.
    ''' </summary>
    Private Sub getSQLDatabases()
        cmbDatabase.Items.Clear()                     'Cleanup SQL server database names from combo box, if any
        SetMasterDBConnection()                       'Set SQL server connection master string

        Dim try_another_connection As Boolean = True
        While try_another_connection
            myOleDbConnection = New OleDbConnection(ConnectionString)
            ' sp_databases returns one row per database with the name in the first column.
            myOleDbCommand = New OleDbCommand("sp_databases", myOleDbConnection)
            myOleDbCommand.CommandType = CommandType.StoredProcedure

            Try
                myOleDbConnection.Open()

                myDataReader = myOleDbCommand.ExecuteReader()
                Do While myDataReader.Read()
                    cmbDatabase.Items.Add(myDataReader.GetString(0))
                Loop
                ' Success ends the retry loop; the other exits are the two Exit While statements
                ' below.
                try_another_connection = False

            Catch ex As OleDbException
                ' The remote string is the last fallback, so a failure there is shown and the
                ' search stops.
                If ConnectionString = REMOTE_SQL_CONNECTION_STRING Then
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "General Error")
                    Exit While
                End If
                ' This check must stay ahead of the MSDE check. Trace: ConnectionString is MSDE
                ' and fails; this If is false, the next one switches to SQL, and the loop retries
                ' once. With the order swapped, the MSDE branch would set SQL and this If would at
                ' once jump to remote, skipping SQL.
                If ConnectionString = SQL_CONNECTION_STRING Then
                    ConnectionString = REMOTE_SQL_CONNECTION_STRING
                    HoldString = "REMOTE_SQL_CONNECTION_STRING"
                End If
                If ConnectionString = MSDE_CONNECTION_STRING Then
                    ConnectionString = SQL_CONNECTION_STRING
                    HoldString = "SQL_CONNECTION_STRING"
                End If
            Catch ex As Exception
                ' Any error that is not an OleDbException ends the search without trying the
                ' remaining strings.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "General Error")
                Exit While
            Finally
                If Not (myDataReader Is Nothing) Then
                    myDataReader.Close()
                End If
                If (myOleDbConnection.State = ConnectionState.Open) Then
                    myOleDbConnection.Close()
                End If
            End Try
        End While
    End Sub

    Private Sub cmbDatabase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatabase.SelectedIndexChanged
        sisDatabase = sender.text
    End Sub

    Private Sub btnDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabase.Click
        Me.Cursor = Cursors.WaitCursor
        ' The connection must be switched to the chosen database before PopulateTable opens it.
        SetUserDBConnection()
        PopulateTable()

        ' The database is stored as its list index, not its name.
        SaveSetting("ObdaTor", "Settings", "Database", cmbDatabase.SelectedIndex)
        SaveSetting("ObdaTor", "Settings", "SQLAuth", rbSQLServer.Checked)
        SaveSetting("ObdaTor", "Settings", "WinAuth", rbWindows.Checked)
        SaveSetting("ObdaTor", "Settings", "Statement", rbStatement.Checked)
        SaveSetting("ObdaTor", "Settings", "Procedure", rbStoredProc.Checked)

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtUser_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLogin.TextChanged
        sisUserID = sender.text
    End Sub

    Private Sub txtPasswd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoginPwd.TextChanged
        sisPassword = sender.text
    End Sub

    Private Sub frmHome_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim RegKeyDD As RegistryKey
        Dim a As Array

        ' Any failure while reading the registry jumps straight to Err_Handler and skips the
        ' server list.
        On Error GoTo Err_Handler
        RegKeyDD = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Microsoft SQL Server\80\Tools\SQLEW\Registered Servers X\SQL Server Group")
        a = RegKeyDD.GetValueNames() ': Line by line

        For x = 0 To RegKeyDD.ValueCount - 1
            cmbServer.Items.Add(a(x)) ':registry contents
        Next

        RegKeyDD.Close()
        Dim result As Integer
' This label is also reached after a successful read, when Err.Number is 0.
Err_Handler:
        result = Err.Number

        ' Error 91 is raised when OpenSubKey returns Nothing because the registered-servers key is
        ' absent. Then no server is listed and the load goes on.
        If result = 91 Then
            Err.Clear()
        End If


        ' Called here once, so the form has a single link entry.
        InitializeMyLinkLabel()

        cmbServer.Text = GetSetting("ObdaTor", "Settings", "Server", "")

        ' Authentication and script-mode choices come back only when a real server name was saved.
        ' The stored "True"/"False" strings convert implicitly to Boolean, and setting Checked
        ' fires the CheckedChanged handlers below, which lay out the login controls.
        If (cmbServer.Text <> String.Empty) And (Trim(cmbServer.Text) <> "") And (cmbServer.Text <> "[Server Name]") Then
            rbSQLServer.Checked = GetSetting("ObdaTor", "Settings", "SQLAuth", "False")
            rbWindows.Checked = GetSetting("ObdaTor", "Settings", "WinAuth", "False")
            rbStatement.Checked = GetSetting("ObdaTor", "Settings", "Statement", "False")
            rbStoredProc.Checked = GetSetting("ObdaTor", "Settings", "Procedure", "False")
        End If
        ' The login comes back after the authentication choice, whose handlers empty the box.
        txtLogin.Text = GetSetting("ObdaTor", "Settings", "Login", "")

        ' The placeholder shows only when no server was saved.
        If cmbServer.Text = String.Empty Then
            cmbServer.Text = "[Server Name]"
        End If

        ' If any one of the three keys is missing, every default is rewritten. Example: with
        ' CBTB31 absent, Prefix is reset to "sproc_" even if the user had changed it.
        If GetSetting("ObdaTor", "Settings", "CBTB11", "") = "" Or GetSetting("ObdaTor", "Settings", "CBTB12", "") = "" Or GetSetting("ObdaTor", "Settings", "CBTB31", "") = "" Then
            SaveSetting("ObdaTor", "Settings", "CBTB11", True)
            SaveSetting("ObdaTor", "Settings", "CBTB12", True)
            SaveSetting("ObdaTor", "Settings", "Prefix", "sproc_")
            SaveSetting("ObdaTor", "Settings", "Select", "Select")
            SaveSetting("ObdaTor", "Settings", "Insert", "Insert")
            SaveSetting("ObdaTor", "Settings", "Update", "Update")
            SaveSetting("ObdaTor", "Settings", "Delete", "Delete")
            SaveSetting("ObdaTor", "Settings", "View", "View")
            SaveSetting("ObdaTor", "Settings", "CBTB31", True)
            SaveSetting("ObdaTor", "Settings", "UserRole", "Public")
        End If
    End Sub

    ''' <summary>
    ''' Ticks primary key columns of the table in cmbMaster, so chkMaster must already hold that
    ''' table's column names. sp_pkeys returns one row per key column, with the column name in
    ''' ordinal 3, and each row is compared against every checklist item.
    ''' </summary>
    Private Sub getDefChkMaster()
        myOleDbConnection = New OleDbConnection(ConnectionString)
        myOleDbCommand = New OleDbCommand("sp_pkeys", myOleDbConnection)
        myOleDbCommand.CommandType = CommandType.StoredProcedure
        myOleDbCommand.Parameters.Add("@table_name", cmbMaster.Text)
        Try

            myOleDbConnection.Open()
            myDataReader = myOleDbCommand.ExecuteReader()
            Do While myDataReader.Read()
                Dim x As Integer = 0
                For x = 0 To chkMaster.Items.Count - 1
                    If chkMaster.Items(x) = myDataReader.GetString(3) Then
                        chkMaster.SetItemChecked(x, True)
                    End If
                Next
            Loop

        Catch ex As Exception
            Console.Write(ex.ToString)

        Finally

            If Not (myDataReader Is Nothing) Then
                myDataReader.Close()
            End If
            If (myOleDbConnection.State = ConnectionState.Open) Then
                myOleDbConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Marks arrTable rows 0 to limit-1 that are foreign keys of the selected table. sp_fkeys is
    ''' called once per listed table as the primary key table, on its own connection. Example:
    ''' Orders.CustomerID references Customers.ID; when z reaches Customers, a row with FKTABLE_NAME
    ''' Orders (ordinal 6) and FKCOLUMN_NAME CustomerID (ordinal 7) matches arrTable(0,x) =
    ''' "CustomerID". Row x then gets "Yes", "Customers" (ordinal 2) and "ID" (ordinal 3).
    ''' </summary>
    Private Sub getFKey()
        'Filling linked array table
        For z = 0 To cmbMaster.Items.Count - 1
            myOleDbConnection = New OleDbConnection(ConnectionString)
            myOleDbCommand = New OleDbCommand("sp_fkeys", myOleDbConnection)
            myOleDbCommand.CommandType = CommandType.StoredProcedure
            myOleDbCommand.Parameters.Add("@pktable_name", cmbMaster.Items.Item(z))
            Try

                myOleDbConnection.Open()
                myDataReader = myOleDbCommand.ExecuteReader()
                Do While myDataReader.Read()
                    For x = 0 To limit - 1
                        For y = 0 To 0
                            If arrTable(0, x) = myDataReader.GetString(7) AndAlso myDataReader.GetString(6) = cmbMaster.Text Then
                                arrTable(6, x) = "Yes"
                                arrTable(7, x) = myDataReader.GetString(2)
                                arrTable(8, x) = myDataReader.GetString(3)   'LinkFieldName
                            End If
                        Next
                    Next
                Loop

            Catch ex As Exception
                ' A failure for one table is written to the console and the loop goes on to the
                ' next table.
                Console.Write(ex.ToString)

            Finally

                If Not (myDataReader Is Nothing) Then
                    myDataReader.Close()
                End If
                If (myOleDbConnection.State = ConnectionState.Open) Then
                    myOleDbConnection.Close()
                End If
            End Try
        Next
    End Sub


    Public Sub InitializeMyLinkLabel()
        LinkLabel1.AutoSize = True
        'Use the Add method to add a link to the LinkLabel1 control starting at 0
        'and ending at 16.

        LinkLabel1.Links.Add(0, 16, "www.scriptbuilder.example")
        ' Links.Add takes a start position and a length, so the link covers the first 16
        ' characters. LinkLabel1_LinkClicked is attached by its Handles clause.
        Me.Controls.Add(LinkLabel1)
    End Sub

    ''' <summary>
    ''' Process.Start hands the link's data string to the shell, which opens it with the default
    ''' handler.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e _
       As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        'Visited property is True if the link is visited and then clicked.

        LinkLabel1.Links(LinkLabel1.Links.IndexOf(e.Link)).Visited = True

        'LinkData holds the associated data that needs to pass to the 
        'LinkClicked event handler procedure.

        System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub

    ''' <summary>
    ''' Neither authentication handler checks Checked, so each runs whenever its button changes
    ''' state, on being checked or unchecked. Here the login boxes are enabled and the connect
    ''' button shrinks to sit beside them.
    ''' </summary>
    Private Sub rbSQLServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSQLServer.CheckedChanged
        Label2.Enabled = True
        Label3.Enabled = True
        txtLogin.Enabled = True
        txtLogin.BackColor = Color.Ivory
        txtLoginPwd.Enabled = True
        txtLoginPwd.BackColor = Color.Ivory
        btnServerLogin.Location = New Point(120, 61)
        btnServerLogin.Size = New Size(24, 20)
        Label2.Text = "Login"
        Label3.Text = "Password"
        btnServerLogin.Text = ">>"
    End Sub


    ''' <summary>
    ''' Windows authentication clears and disables both login boxes, so a stale login or password
    ''' can't be sent, and widens the connect button across the row.
    ''' </summary>
    Private Sub rbWindows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbWindows.CheckedChanged
        Label2.Enabled = False
        Label3.Enabled = False
        txtLogin.Enabled = False
        txtLogin.Text = ""
        txtLogin.BackColor = Color.LightGray
        txtLoginPwd.Enabled = False
        txtLoginPwd.Text = ""
        txtLoginPwd.BackColor = Color.LightGray
        btnServerLogin.Location = New Point(8, 61)
        btnServerLogin.Size = New Size(136, 20)
        Label2.Text = ""
        Label3.Text = ""
        btnServerLogin.Text = "Connect &Database >>"
    End Sub

    ''' <summary>
    ''' Mirrors rbStoredProc_CheckedChanged: StoredProc and RBAll's enabled state follow whether
    ''' stored-procedure mode is on.
    ''' </summary>
    Private Sub rbStatement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStatement.CheckedChanged
        If rbStatement.Checked = True Then
            StoredProc = False
            RBAll.Enabled = False
        Else
            StoredProc = True
            RBAll.Enabled = True
        End If
    End Sub

    Private Sub rbStoredProc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStoredProc.CheckedChanged
        If rbStoredProc.Checked = True Then
            StoredProc = True
            RBAll.Enabled = True
        Else
            StoredProc = False
            RBAll.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' When swCopy is "1" both copy menu items are disabled and focus moves to grpLayout, so the
    ''' script box can't keep focus.
    ''' </summary>
    Private Sub RTSQL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTSQL.GotFocus
        If swCopy = "1" Then
            MenuItem1.Enabled = False
            MenuItem2.Enabled = False
            grpLayout.Focus()
        Else
            MenuItem1.Enabled = True
            MenuItem2.Enabled = True
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Selects the script by keystrokes: fifty Page Ups and Home reach the start, then Shift
        ' with fifty Page Downs and End extends the selection, covering at most about fifty pages.
        SendKeys.Send("{PGUP 50}+{home}+{PGDN 50}+{end}")
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Sends Ctrl+Shift+C to the control that has focus.
        SendKeys.Send("^+C")
    End Sub

    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Me.Cursor = Cursors.WaitCursor
        ' d1 counts failed statements for this click only; ExecuteProc increments it.
        d1 = 0
        ' Each checked type runs its group of statements in order: str1-4 select, str5-8 insert,
        ' str9-12 update, str13-16 delete, str17-20 view. The fourth statement of each group runs
        ' only when mCBTB31 is set.
        If (RTSQL.TextLength > 0) And (swCopy = 2) And (Not RBAll.Checked) Then
            If RBSelect.Checked Then
                mySelectQuery = str1
                ExecuteProc()
                mySelectQuery = str2
                ExecuteProc()
                mySelectQuery = str3
                ExecuteProc()
                ' mCBTB31 comes from the stored settings through getProgramSettings.
                If (mCBTB31) Then
                    mySelectQuery = str4
                    ExecuteProc()
                End If
            End If
            If RBInsert.Checked Then
                mySelectQuery = str5
                ExecuteProc()
                mySelectQuery = str6
                ExecuteProc()
                mySelectQuery = str7
                ExecuteProc()
                If (mCBTB31) Then
                    mySelectQuery = str8
                    ExecuteProc()
                End If
            End If
            If RBUpdate.Checked Then
                mySelectQuery = str9
                ExecuteProc()
                mySelectQuery = str10
                ExecuteProc()
                mySelectQuery = str11
                ExecuteProc()
                If (mCBTB31) Then
                    mySelectQuery = str12
                    ExecuteProc()
                End If
            End If
            If RBDelete.Checked Then
                mySelectQuery = str13
                ExecuteProc()
                mySelectQuery = str14
                ExecuteProc()
                mySelectQuery = str15
                ExecuteProc()
                If (mCBTB31) Then
                    mySelectQuery = str16
                    ExecuteProc()
                End If
            End If
            If RBView.Checked Then
                mySelectQuery = str17
                ExecuteProc()
                mySelectQuery = str18
                ExecuteProc()
                mySelectQuery = str19
                ExecuteProc()
                If (mCBTB31) Then
                    mySelectQuery = str20
                    ExecuteProc()
                End If
            End If
            ' Each failure has already shown its own message, so the success box appears only when
            ' all statements ran without error.
            If (d1 = 0) Then
                MsgBox("Script successfully executed in database.", MsgBoxStyle.Information, "ObdaTor")
            End If
        End If

        ' With RBAll checked, all five groups run in the same order; a failed statement doesn't
        ' stop the ones after it.
        If (RTSQL.TextLength > 0) And (swCopy = 2) And (RBAll.Checked) Then
            mySelectQuery = str1
            ExecuteProc()
            mySelectQuery = str2
            ExecuteProc()
            mySelectQuery = str3
            ExecuteProc()
            If (mCBTB31) Then
                mySelectQuery = str4
                ExecuteProc()
            End If
            mySelectQuery = str5
            ExecuteProc()
            mySelectQuery = str6
            ExecuteProc()
            mySelectQuery = str7
            ExecuteProc()
            If (mCBTB31) Then
                mySelectQuery = str8
                ExecuteProc()
            End If
            mySelectQuery = str9
            ExecuteProc()
            mySelectQuery = str10
            ExecuteProc()
            mySelectQuery = str11
            ExecuteProc()
            If (mCBTB31) Then
                mySelectQuery = str12
                ExecuteProc()
            End If
            mySelectQuery = str13
            ExecuteProc()
            mySelectQuery = str14
            ExecuteProc()
            mySelectQuery = str15
            ExecuteProc()
            If (mCBTB31) Then
                mySelectQuery = str16
                ExecuteProc()
            End If
            mySelectQuery = str17
            ExecuteProc()
            mySelectQuery = str18
            ExecuteProc()
            mySelectQuery = str19
            ExecuteProc()
            If (mCBTB31) Then
                mySelectQuery = str20
                ExecuteProc()
            End If
            If (d1 = 0) Then
                MsgBox("Scripts successfully executed in database.", MsgBoxStyle.Information, "ObdaTor")
            End If
        End If
        ' With swCopy other than 2, neither block above runs and only this notice is shown.
        If (swCopy <> 2) Then
            MsgBox("This feature is not available for a trial version of ObdaTor", MsgBoxStyle.Information, "Purchase a License")
        End If
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Runs mySelectQuery as a non-query on a fresh connection and leaves the affected-row count in
    ''' cmdresults. Exceptions are counted in d1 and shown in full, then swallowed, so the caller
    ''' goes on to its next statement.
    ''' </summary>
    Private Sub ExecuteProc()
        Try
            myOleDbConnection = New OleDbConnection(ConnectionString)
            myOleDbCommand = New OleDbCommand(mySelectQuery, myOleDbConnection)
            myOleDbConnection.Open()

            cmdresults = myOleDbCommand.ExecuteNonQuery()
            myOleDbConnection.Close()
        Catch ex As Exception
            d1 += 1
            MsgBox(ex.ToString)
        Finally
            If myOleDbConnection.State = ConnectionState.Open Then
                myOleDbConnection.Close()
            End If
        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim formOptions As New frmOptions
        ' The options form is owned by this form and shown modally, so this handler waits until it
        ' closes.
        Me.AddOwnedForm(formOptions)
        formOptions.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads script options from the stored settings that frmHome_Load seeds with defaults. CBTB11
    ''' or CBTB12 saved as "True" gives the owner prefix "[dbo].", otherwise an empty string.
    ''' Example: CBTB11 "True" and CBTB12 "False" give mCBTB11 = "[dbo]." and mCBTB12 = "".
    ''' </summary>
    Private Sub getProgramSettings()
        mCBTB11 = IIf(Not CBool(GetSetting("ObdaTor", "Settings", "CBTB11", "")), "", "[dbo].")
        mCBTB12 = IIf(Not CBool(GetSetting("ObdaTor", "Settings", "CBTB12", "")), "", "[dbo].")
        mAll = GetSetting("ObdaTor", "Settings", "Prefix", "")
        mSelect = GetSetting("ObdaTor", "Settings", "Select", "")
        mInsert = GetSetting("ObdaTor", "Settings", "Insert", "")
        mUpdate = GetSetting("ObdaTor", "Settings", "Update", "")
        mDelete = GetSetting("ObdaTor", "Settings", "Delete", "")
        mView = GetSetting("ObdaTor", "Settings", "View", "")
        mCBTB31 = CBool(GetSetting("ObdaTor", "Settings", "CBTB31", ""))
        ' An empty stored role falls back to "Public".
        mUserRole = IIf(GetSetting("ObdaTor", "Settings", "UserRole", "") = "", "Public", GetSetting("ObdaTor", "Settings", "UserRole", ""))
    End Sub

End Class

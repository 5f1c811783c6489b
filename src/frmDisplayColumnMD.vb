' Lists the columns of the foreign table named in the shared FKTableName, read from SQL Server's
' sysobjects and syscolumns catalog, in a combo box, and stores the picked column name in the
' shared FKDisplayColumn. Loading fills the list, each selection overwrites FKDisplayColumn, and
' OK only closes the form.
Option Explicit On
Imports System.Data.OleDb

Partial Public Class frmDisplayColumnMD

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private Sub frmDisplayColumn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		lblColumnName.Text = FKColumnName
		Me.Text = "Foreign Table: " & FKTableName

		' An FKTable value other than "M" or "D" leaves the heading as designed.
		If FKTable = "M" Then lblHeading.Text = "Select 'DisplayMember' for the following Foreign-Field, 'Related to' Master-Table"
		If FKTable = "D" Then lblHeading.Text = "Select 'DisplayMember' for the following Foreign-Field, 'Related to' Detail-Table"

		Dim dataReader As OleDbDataReader
		Dim Command As OleDbCommand
		Dim myOleDbConnection As OleDbConnection

		Dim sqlCommand As String
		' ORDER BY colorder lists the fields in the table's own column order.
		sqlCommand = "SELECT syscolumns.name AS FieldName " & _
		   "FROM sysobjects INNER JOIN syscolumns ON sysobjects.id = syscolumns.id " & _
		   "WHERE (sysobjects.name = ?) ORDER BY syscolumns.colorder"

		' Remote connects over TCP port 1433 with a SQL login; otherwise SSPI integrated security
		' is requested.
		If Remote = True Then
			myOleDbConnection = New OleDbConnection("Provider=sqloledb;Data Source=" & sisDataSource & ",1433;Network Library=DBMSSOCN;" & "Initial Catalog=" & sisDatabase & ";User ID=" & sisUserID & ";Password=" & sisPassword & ";")
		Else
			myOleDbConnection = New OleDbConnection("Provider=sqloledb;Data Source=" & sisDataSource & ";Initial Catalog=" & sisDatabase & ";Integrated Security=SSPI;persist security info=False;packet size=4096;" & "User ID=" & sisUserID & ";Password=" & sisPassword & ";")
		End If

		Command = New OleDbCommand(sqlCommand, myOleDbConnection)
		' OleDb binds "?" by position, so the parameter name is not used; a Nothing table name is
		' replaced so the parameter always has a value.
		Command.Parameters.AddWithValue("@TableName", If(FKTableName, String.Empty))


		Try
			myOleDbConnection.Open()
			dataReader = Command.ExecuteReader

			'WRITE OUT THE DATA FROM THE SELECT COMMAND.
			Do While dataReader.Read
				cmbDisplayColumn.Items.Add(dataReader.Item("FieldName"))
			Loop

		Catch ex As Exception
			' Errors only go to the console, so the form still opens with whatever fields were
			' read.
			System.Console.Write(ex.ToString())
		Finally
			' The reader is still Nothing if Open or ExecuteReader threw.
			If Not dataReader Is Nothing Then
				dataReader.Close()
			End If
			If myOleDbConnection.State = ConnectionState.Open Then
				myOleDbConnection.Close()
			End If
		End Try


	End Sub

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		Me.Close()
	End Sub

	Private Sub cmbDisplayColumn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDisplayColumn.SelectedIndexChanged
		' The sender is the combo box, read late-bound, so its Text is the chosen field name.
		FKDisplayColumn = sender.text
	End Sub

End Class

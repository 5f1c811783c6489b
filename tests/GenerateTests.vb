''' <summary>
''' Each test connects to a sample table, ticks fields through Generated and compares the script box
''' text, with line breaks as vbLf, against the exact SQL expected for each operation radio button.
''' Statements use &lt;&gt; as the value placeholder, quoted for text fields, while stored
''' procedures take one parameter per key field. View output depends on the display-column dialog,
''' which Choose answers. The option defaults written at start shape procedure names and the GRANT
''' line.
''' </summary>
Public Class GenerateTests
    <Fact>
    Sub StatementsTickTheKeyAndWriteEachKind()
        Using form As frmHome = Connected("Customers")
            ' CustomerID is the key, so it is listed and used in WHERE although only CompanyName
            ' was ticked; the number placeholder stays bare, and WHERE ends with a space and a
            ' line break.
            Assert.Equal("SELECT
     [CustomerID],
     [CompanyName]
FROM
     [dbo].[Customers]
WHERE
     [CustomerID] = <> 
", Generated(form, "CompanyName"))
            ' Changing the radio button clears the output but keeps the ticks, so the next calls
            ' pass no fields; the text field gets its placeholder in quotes.
            form.RBInsert.Checked = True
            Assert.Equal("INSERT INTO [dbo].[Customers]
(
     [CustomerID],
     [CompanyName]
)
VALUES
(
     <>,
     '<>'
)
", Generated(form))
            ' Only UPDATE ends right after its last condition, with no trailing line break.
            form.RBUpdate.Checked = True
            Assert.Equal("UPDATE [dbo].[Customers]
SET
     [CustomerID] = <>,
     [CompanyName] = '<>'
WHERE
     [CustomerID] = <>", Generated(form))
            ' DELETE uses only the key, whatever else is ticked.
            form.RBDelete.Checked = True
            Assert.Equal("DELETE FROM [dbo].[Customers]
WHERE
     [CustomerID] = <> 
", Generated(form))
            ' Plain statements leave Execute off; procedures turn it on, as the Order Details
            ' procedure test shows.
            Assert.False(form.btnExecute.Enabled)
        End Using
    End Sub

    <Fact>
    Sub TablesWithoutAPrimaryKeyFindTheRowByTheIdentityOrTheFirstField()
        Using form As frmHome = Connected("AuditLog")
            ' With no primary key, the identity LogID is kept out of SET and finds the row
            ' instead.
            form.RBUpdate.Checked = True
            Assert.Equal("UPDATE [dbo].[AuditLog]
SET
     [Message] = '<>'
WHERE
     [LogID] = <>
", Generated(form, "LogID", "Message"))
            ' Notes has neither a key nor an identity, so its first field, Title, finds the row
            ' with a quoted placeholder and also stays in SET.
            form.cmbMaster.SelectedItem = "Notes"
            Assert.Equal("UPDATE [dbo].[Notes]
SET
     [Title] = '<>',
     [Body] = '<>'
WHERE
     [Title] = '<>'
", Generated(form, "Title", "Body"))
        End Using
    End Sub

    <Fact>
    Sub AnIdentityTickedAloneOrLeftOutStillGivesTheStatement()
        Using form As frmHome = Connected("AuditLog")
            Assert.Equal("SELECT
     [LogID]
FROM
     [dbo].[AuditLog]
WHERE
     [LogID] = <> 
", Generated(form, "LogID"))
            ' Clearing before ticking Message shows that the identity is not added back on its
            ' own, unlike the key of Customers.
            form.btnClearAllM.PerformClick()
            Assert.StartsWith("SELECT
     [Message]
FROM
     [dbo].[AuditLog]
WHERE", Generated(form, "Message"))
        End Using
    End Sub

    <Fact>
    Sub ViewJoinsTheTablesOwnForeignKeyUnderAnAlias()
        ' ReportsTo refers back to Employees, so the second copy is named Employees1 to keep the
        ' two apart, and the key EmployeeID is listed first, qualified by its table.
        Using form As frmHome = Connected("Employees")
            form.RBView.Checked = True
            Dim text As String = Nothing
            ' One lookup field is ticked, so one dialog opens, and Choose picks LastName in it.
            Answering(Sub() text = Generated(form, "LastName", "ReportsTo"), Choose("LastName"))
            Assert.Equal("SELECT
     [dbo].[Employees].[EmployeeID],
     [dbo].[Employees].[LastName],
     [Employees1].[LastName]
FROM
     [dbo].[Employees],
     [dbo].[Employees] as [Employees1]
WHERE
     [dbo].[Employees].[ReportsTo] = [Employees1].[EmployeeID] AND
     [dbo].[Employees].[EmployeeID] = <> 
", text)
        End Using
    End Sub

    <Fact>
    Sub TheChosenDisplayColumnIsJoinedAndNoneKeepsTheKeyField()
        Using form As frmHome = Connected("Orders")
            form.RBView.Checked = True
            Dim text As String = Nothing
            ' Choosing CompanyName replaces CustomerID with the Customers column and puts the join
            ' condition ahead of the key condition.
            Answering(Sub() text = Generated(form, "CustomerID"), Choose("CompanyName"))
            Assert.Equal("SELECT
     [dbo].[Orders].[OrderID],
     [dbo].[Customers].[CompanyName]
FROM
     [dbo].[Orders],
     [dbo].[Customers]
WHERE
     [dbo].[Orders].[CustomerID] = [dbo].[Customers].[CustomerID] AND
     [dbo].[Orders].[OrderID] = <> 
", text)
            ' CustomerID is still ticked, so the dialog opens again; with no answer given,
            ' Answering just closes it, and the field itself is selected with no join.
            Answering(Sub() text = Generated(form))
            Assert.Equal("SELECT
     [dbo].[Orders].[OrderID],
     [dbo].[Orders].[CustomerID]
FROM
     [dbo].[Orders]
WHERE
     [dbo].[Orders].[OrderID] = <> 
", text)
        End Using
    End Sub

    <Fact>
    Sub AViewOfLookupsAloneJoinsEachOne()
        Using form As frmHome = Connected("Order Details")
            form.RBView.Checked = True
            Dim text As String = Nothing
            ' Both key fields refer to other tables, so two dialogs open in turn and each takes
            ' one answer; the key fields then appear only in WHERE, with every join condition
            ' before the key conditions.
            Answering(Sub() text = Generated(form, "OrderID", "ProductID"), Choose("OrderDate"), Choose("Product Name"))
            Assert.Equal("SELECT
     [dbo].[Orders].[OrderDate],
     [dbo].[Products].[Product Name]
FROM
     [dbo].[Order Details],
     [dbo].[Orders],
     [dbo].[Products]
WHERE
     [dbo].[Order Details].[OrderID] = [dbo].[Orders].[OrderID] AND
     [dbo].[Order Details].[ProductID] = [dbo].[Products].[ProductID] AND
     [dbo].[Order Details].[OrderID] = <> AND
     [dbo].[Order Details].[ProductID] = <> 
", text)
        End Using
    End Sub

    <Fact>
    Sub NothingTickedLeavesTheOutputEmpty()
        Using form As frmHome = Connected("Customers")
            ' With no field ticked, not even the key is added, and nothing is written.
            Assert.Equal("", Generated(form))
        End Using
    End Sub

    <Fact>
    Sub ProceduresAreNamedFromTheOptionsWithOneParameterPerKeyField()
        Using form As frmHome = Connected("Order Details")
            form.rbStoredProc.Checked = True
            ' The name joins the sproc_ prefix, the table with its space turned into an underscore
            ' and the Select suffix; the two key fields become int parameters, and GRANT goes to
            ' the default Public role.
            Assert.Equal("--***********************************************************
--SELECT Stored Procedure for Order_Details table
--***********************************************************
GO

USE Sample
GO

IF EXISTS (SELECT name FROM [dbo].sysobjects WHERE name = 'sproc_Order_DetailsSelect'  and type = 'P') 
DROP PROCEDURE [dbo].[sproc_Order_DetailsSelect] 
GO

CREATE PROCEDURE [dbo].[sproc_Order_DetailsSelect] 
     @OrderID int,
     @ProductID int
AS
BEGIN
SELECT
     [OrderID],
     [ProductID],
     [Quantity]
FROM
     [dbo].[Order Details]
WHERE
     [OrderID] = @OrderID AND
     [ProductID] = @ProductID
END
GO

GRANT EXECUTE ON [dbo].[sproc_Order_DetailsSelect] TO [Public]
GO
", Generated(form, "Quantity"))
            ' Unlike a plain statement, a procedure script turns Execute on.
            Assert.True(form.btnExecute.Enabled)
        End Using
    End Sub

    <Fact>
    Sub AllWritesEveryProcedureWithoutAStrayComma()
        Using form As frmHome = Connected("Order Details")
            form.rbStoredProc.Checked = True
            form.RBAll.Checked = True
            Dim text As String = Nothing
            Answering(Sub() text = Generated(form, "Quantity"))
            ' All writes five procedures for the one tick, each named with its own suffix.
            For Each kind As String In {"Select", "Insert", "Update", "Delete", "View"}
                Assert.Contains("CREATE PROCEDURE [dbo].[sproc_Order_Details" & kind & "] ", text)
            Next
            ' The last parameter of every list is followed directly by AS, with no comma.
            Assert.DoesNotContain("," & vbLf & "AS", text)
        End Using
    End Sub

    <Fact>
    Sub ParametersAreDeclaredAsTheServerTakesThem()
        Using form As frmHome = Connected("Shippers")
            form.rbStoredProc.Checked = True
            form.RBAll.Checked = True
            Dim text As String = Generated(form, "Notes")
            ' A text field is declared by its type name alone, with no length in brackets.
            Assert.Contains("     @Notes text" & vbLf & "AS", text)
            Assert.DoesNotContain("text(", text)
            ' The space in Shipper ID stays in the bracketed column but becomes an underscore in
            ' the parameter name.
            Assert.Contains("     [Shipper ID] = @Shipper_ID" & vbLf & "END", text)
            Assert.DoesNotContain("@Shipper ID", text)
        End Using
    End Sub

    <Fact>
    Sub TheUpdateProcedureChecksTheRowVersion()
        Using form As frmHome = Connected("Customers")
            form.rbStoredProc.Checked = True
            form.RBUpdate.Checked = True
            Dim text As String = Generated(form, "CompanyName")
            ' The row-version column is added as the last parameter, after the ticked field, and
            ' nvarchar shows its length after a space.
            Assert.Contains("     @CompanyName nvarchar( 40)," & vbLf & "     @RowVer RowVersion" & vbLf & "AS" & vbLf, text)
            ' The update touches the row only while its RowVer still matches the value passed in.
            Assert.Contains("WHERE" & vbLf & "     [CustomerID] = @CustomerID AND" & vbLf & "     [RowVer] = @RowVer" & vbLf & "END", text)
        End Using
    End Sub

    <Fact>
    Sub ExecuteScriptIsNotAvailableInTheTrial()
        Using form As frmHome = Connected("Customers")
            form.rbStoredProc.Checked = True
            Generated(form, "CompanyName")
            ' Execute is enabled for the procedure, yet clicking it only shows the license
            ' message.
            Dim seen As List(Of String) = Answering(AddressOf form.btnExecute.PerformClick)
            Assert.Equal({"Purchase a License: This feature is not available for a trial version of ObdaTor"}, seen)
        End Using
    End Sub

    <Fact>
    Sub TheScriptBoxMenuIsOffInTheTrial()
        Using form As frmHome = Connected("Customers")
            Generated(form, "CompanyName")
            ' Both menu items are expected to stay off even with output in the box and the box
            ' focused.
            form.RTSQL.Focus()
            Assert.False(form.MenuItem1.Enabled OrElse form.MenuItem2.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Builds an answer for Answering that picks the given field in the display-column dialog and
    ''' presses OK, which the join outputs above depend on.
    ''' </summary>
    Private Function Choose(field As String) As Action(Of Form)
        Return Sub(dialog)
                   With CType(dialog, frmDisplayColumnMD)
                       .cmbDisplayColumn.SelectedItem = field
                       .btnOK.PerformClick()
                   End With
               End Sub
    End Function
End Class

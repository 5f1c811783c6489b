''' <summary>
''' Each test drives the main window against the sample server, starting from Connected or Home, and
''' checks what the database steps fill in. It covers the database list, the table list, the fields
''' and keys read for a chosen table, the tick buttons and the display-column dialog. Answering
''' records every modal window that a click opens, so an expected message is checked by its caption
''' and text.
''' </summary>
Public Class DatabaseTests
    <Fact>
    Sub ConnectListsTheServersDatabases()
        Using form As frmHome = Connected()
            Assert.Equal({"Sample"}, form.cmbDatabase.Items.Cast(Of String)())
            Assert.True(form.btnDatabase.Enabled)
        End Using
    End Sub

    <Fact>
    Sub AServerThatIsNotThereGivesAGeneralError()
        Using form As frmHome = Home()
            ' This folder under the server folder was never built, so login fails; the asserts
            ' then check that no database is listed and that the next step stays disabled.
            form.cmbServer.Text = Path.Combine(Server, "missing")
            Dim seen As List(Of String) = Answering(AddressOf form.btnServerLogin.PerformClick)
            Assert.Equal({"General Error: SQL Server does not exist or access denied."}, seen)
            Assert.Empty(form.cmbDatabase.Items)
            Assert.False(form.btnDatabase.Enabled)
        End Using
    End Sub

    <Fact>
    Sub GetTablesListsTheUserTablesSorted()
        Using form As frmHome = Connected()
            Assert.Equal({"AuditLog", "Customers", "Employees", "Notes", "Order Details", "Orders", "Products", "Shippers"},
                         form.cmbMaster.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Sub ChoosingATableReadsItsFieldsAndKeys()
        Using form As frmHome = Connected("Customers")
            ' The row-version column is no field to tick.
            Assert.Equal({"CustomerID", "CompanyName", "ContactName", "City", "Region", "Notes"}, form.chkMaster.Items.Cast(Of String)())
            Assert.Equal("RowVer", strRowVersion)
            Assert.True(form.btnGenerate.Enabled)
            ' Every connection that reading the table opened is closed again.
            Dim openFiles As New Diagnostics.ProcessStartInfo("find", "/proc/" & Diagnostics.Process.GetCurrentProcess().Id & "/fd -lname " & Path.Combine(Server, "Sample.db")) With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Assert.Equal("", Diagnostics.Process.Start(openFiles).StandardOutput.ReadToEnd())
            form.cmbMaster.SelectedItem = "Order Details"
            ' Order Details has a two-field key, and both names are expected under index 3 of
            ' arrTablePKey, OrderID before ProductID.
            Assert.Equal({"OrderID", "ProductID"}, {arrTablePKey(3, 0), arrTablePKey(3, 1)})
            ' For ProductID, the second field, arrTable entries 6 to 8 are expected to read Yes,
            ' then the table and the field it refers to.
            Assert.Equal({"Yes", "Products", "ProductID"}, {arrTable(6, 1), arrTable(7, 1), arrTable(8, 1)})
            ' Order Details has no row-version column, so the value left over from Customers must
            ' be cleared rather than kept.
            Assert.Equal("", strRowVersion)
            form.cmbMaster.SelectedItem = "AuditLog"
            ' AuditLog has no primary key but has an identity field, and the test expects
            ' limitPKey 0 and AutoKey 1 for it.
            Assert.Equal({0, 1}, {limitPKey, AutoKey})
        End Using
    End Sub

    <Fact>
    Sub SelectAllAndClearAllTickEveryField()
        Using form As frmHome = Connected("Orders")
            form.btnSelectAllM.PerformClick()
            ' Five is every field that Orders lists, so Select All ticks them all.
            Assert.Equal(5, form.chkMaster.CheckedItems.Count)
            form.btnClearAllM.PerformClick()
            Assert.Empty(form.chkMaster.CheckedItems)
        End Using
    End Sub

    <Fact>
    Sub TheDisplayColumnDialogListsTheForeignTablesFields()
        Using form As frmHome = Connected("Orders")
            ' Under View, a ticked field that refers to another table opens the display-column
            ' dialog while the output is generated.
            form.RBView.Checked = True
            Dim fields As String() = Nothing
            Dim seen As List(Of String) = Answering(
                Sub() Generated(form, "CustomerID"),
                Sub(dialog) fields = CType(dialog, frmDisplayColumnMD).cmbDisplayColumn.Items.Cast(Of String)().ToArray())
            ' The caption names the referenced table; the dialog is not a message box, so its text
            ' part is empty.
            Assert.Equal({"Foreign Table: Customers: "}, seen)
            ' Unlike the main window's field list, the dialog also offers the row-version column
            ' RowVer.
            Assert.Equal({"CustomerID", "CompanyName", "ContactName", "City", "Region", "Notes", "RowVer"}, fields)
        End Using
    End Sub
End Class

Imports Microsoft.Win32

Public Class StartTests
    <Fact>
    Sub StartRestoresTheLastServerAndWritesTheDefaultOptions()
        ' These saved settings stand for what an earlier run would leave: a server, a login and
        ' SQL Server authentication.
        Using form As frmHome = Home("Server", Server, "Login", "sa", "SQLAuth", "True", "WinAuth", "False")
            Assert.Equal("SQL Generator", form.Text)
            Assert.Equal(" Authenticate  [Step 1]", form.GroupBox3.Text)
            ' The registered server fills the list, and the saved one is shown.
            Assert.Equal({Server}, form.cmbServer.Items.Cast(Of String)())
            Assert.Equal(Server, form.cmbServer.Text)
            Assert.True(form.rbSQLServer.Checked)
            Assert.Equal("sa", form.txtLogin.Text)
            ' Home deleted the settings store beforehand, so these option values can only have
            ' been written when the window started.
            Assert.Equal({"True", "True", "sproc_", "Select", "Insert", "Update", "Delete", "View", "True", "Public"},
                         {"CBTB11", "CBTB12", "Prefix", "Select", "Insert", "Update", "Delete", "View", "CBTB31", "UserRole"}.
                         Select(Function(name) GetSetting("ObdaTor", "Settings", name)))
        End Using
    End Sub

    <Fact>
    Sub FirstStartShowsThePlaceholderAndWithoutRegisteredServersStillWritesTheDefaults()
        Using form As frmHome = Home()
            Assert.Equal("[Server Name]", form.cmbServer.Text)
        End Using
        ' Home would register the server and write the store again, so after both are deleted the
        ' window is created and shown directly.
        Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\ObdaTor")
        Registry.CurrentUser.DeleteSubKeyTree(Registered)
        Using form As New frmHome()
            form.Show()
            ' With no registered servers the list stays empty, yet the placeholder shows and the
            ' defaults are still written.
            Assert.Empty(form.cmbServer.Items)
            Assert.Equal("[Server Name]", form.cmbServer.Text)
            Assert.Equal("sproc_", GetSetting("ObdaTor", "Settings", "Prefix"))
        End Using
    End Sub

    <Fact>
    Sub TheLinkHandsItsAddressToTheShellOnce()
        ' Mono runs an address as a program where one of that name is on the PATH; this one writes
        ' down each run.
        Dim opener As String = Path.Combine(Server, "www.scriptbuilder.example")
        ' The script appends the name it was run under to this file, one line per run.
        Dim opened As String = Path.Combine(Server, "opened")
        File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$0"" >> '" & opened & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & opener).WaitForExit()
        ' Putting the server folder first on PATH lets Mono find the script under the link's
        ' address.
        Environment.SetEnvironmentVariable("PATH", Server & ":" & Environment.GetEnvironmentVariable("PATH"))
        Using form As frmHome = Home()
            Dim link As LinkLabel = form.LinkLabel1
            ' The link that has LinkData is the one carrying the address; Single fails if there is
            ' none or more than one.
            link.GetType().GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links.Cast(Of LinkLabel.Link)().Single(Function(l) l.LinkData IsNot Nothing))})
            ' The shell starts the script on its own, so the test waits before reading the file.
            Threading.Thread.Sleep(1000)
            ' Exactly one line holding the script's path shows that it ran once.
            Assert.Equal({opener}, File.ReadAllLines(opened))
        End Using
    End Sub

    <Fact>
    Sub AuthenticationSwitchesTheLoginBoxes()
        Using form As frmHome = Home()
            form.rbSQLServer.Checked = True
            Assert.True(form.txtLogin.Enabled AndAlso form.txtLoginPwd.Enabled)
            Assert.Equal(">>", form.btnServerLogin.Text)
            Assert.Equal(24, form.btnServerLogin.Width)
            form.txtLogin.Text = "sa"
            form.txtLoginPwd.Text = "secret"
            ' The typed values are copied into sisUserID and sisPassword as they are entered,
            ' without any login click.
            Assert.Equal({"sa", "secret"}, {sisUserID, sisPassword})
            form.rbWindows.Checked = True
            ' Windows authentication disables and empties both boxes and widens the button to fit
            ' its full caption.
            Assert.False(form.txtLogin.Enabled OrElse form.txtLoginPwd.Enabled)
            Assert.Equal("", form.txtLogin.Text & form.txtLoginPwd.Text)
            Assert.Equal("Connect &Database >>", form.btnServerLogin.Text)
            Assert.Equal(136, form.btnServerLogin.Width)
        End Using
    End Sub

    <Fact>
    Sub AllIsOnlyForProcedures()
        Using form As frmHome = Home()
            ' All starts disabled because plain statements are the kind selected at start.
            Assert.False(form.RBAll.Enabled)
            form.rbStoredProc.Checked = True
            Assert.True(form.RBAll.Enabled)
            form.rbStatement.Checked = True
            Assert.False(form.RBAll.Enabled)
        End Using
    End Sub

    <Fact>
    Sub AnotherOperationClearsTheOutput()
        Using form As frmHome = Home()
            ' RBSelect comes last because it is checked at start, and checking an already checked
            ' radio button raises no change.
            For Each operation As RadioButton In {form.RBInsert, form.RBUpdate, form.RBDelete, form.RBView, form.RBSelect}
                form.RTSQL.Text = "SELECT 1"
                ' Execute is switched on by hand so that the test can see the radio change turn it
                ' off.
                form.btnExecute.Enabled = True
                operation.Checked = True
                Assert.Equal("", form.RTSQL.Text)
                Assert.False(form.btnExecute.Enabled)
            Next
        End Using
    End Sub
End Class

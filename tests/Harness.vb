' What each test starts from: a sample server built from stubs/sample.sql in a temporary folder,
' registered as SQL Server's client tools would, and none of the program's settings saved. The
' test command gives the run a temporary HOME, where Mono keeps HKEY_CURRENT_USER.
Imports Microsoft.Win32
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Harness
    Public Const Registered As String = "Software\Microsoft\Microsoft SQL Server\80\Tools\SQLEW\Registered Servers X\SQL Server Group"
    Public ReadOnly Server As String = BuildServer()

    Private Function BuildServer() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "sqlgen-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Using database As New SqliteConnection("Data Source=" & Path.Combine(folder, "Sample.db"))
            database.Open()
            Using script As SqliteCommand = database.CreateCommand()
                script.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.sql"))
                script.ExecuteNonQuery()
            End Using
        End Using
        Return folder
    End Function

    ' The main window as Sub Main makes it, with the sample server registered and only the given
    ' settings (name, value, ...) saved.
    Function Home(ParamArray saved As String()) As frmHome
        Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\ObdaTor", False)
        Registry.CurrentUser.CreateSubKey(Registered).SetValue(Server, "")
        For i As Integer = 0 To saved.Length - 1 Step 2
            SaveSetting("ObdaTor", "Settings", saved(i), saved(i + 1))
        Next
        Dim form As New frmHome()
        form.Show()
        Return form
    End Function

    ' Connects to the sample server, gets the tables of its database and chooses one.
    Function Connected(Optional table As String = Nothing) As frmHome
        Dim form As frmHome = Home()
        form.cmbServer.Text = Server
        form.btnServerLogin.PerformClick()
        form.cmbDatabase.SelectedItem = "Sample"
        form.btnDatabase.PerformClick()
        If table IsNot Nothing Then form.cmbMaster.SelectedItem = table
        Return form
    End Function

    ' Runs action; each modal window it opens is handed, in turn, to the next answer, and closed.
    ' Returns the caption and text of each window met.
    Function Answering(action As Action, ParamArray answers As Action(Of Form)()) As List(Of String)
        Dim seen As New List(Of String)
        Dim met As New HashSet(Of Form)
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim modal As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso Not met.Contains(f))
                If modal Is Nothing Then Return
                met.Add(modal)
                ' Mono's message box keeps its text in this field.
                Dim text As Reflection.FieldInfo = modal.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                seen.Add(modal.Text & ": " & If(text Is Nothing, "", text.GetValue(modal)))
                Dim answer As Action(Of Form) = If(seen.Count <= answers.Length, answers(seen.Count - 1), Nothing)
                ' Answered from the message loop, so that the timer ticks again for a window the
                ' answer opens.
                modal.BeginInvoke(Sub()
                                      If answer IsNot Nothing Then answer(modal)
                                      If modal.Visible Then modal.Close()
                                  End Sub)
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    ' Ticks the named fields, generates and returns the output box's text, a line break as vbLf.
    Function Generated(form As frmHome, ParamArray fields As String()) As String
        For Each field As String In fields
            form.chkMaster.SetItemChecked(form.chkMaster.Items.IndexOf(field), True)
        Next
        form.btnGenerate.PerformClick()
        Return form.RTSQL.Text.Replace(vbCrLf, vbLf)
    End Function
End Module

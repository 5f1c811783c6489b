''' <summary>
''' Each test opens the options dialog through the main window's link and hands it to an answer that
''' reads, changes or closes it. The values shown are the defaults written at start. OK stores new
''' values that the next generated procedure uses, and Cancel stores nothing. A suffix already used
''' by another operation is refused when focus leaves its box. Options returns each window Answering
''' met, with the dialog first.
''' </summary>
Public Class OptionsTests
    <Fact>
    Sub OptionsShowTheOptionsInForce()
        Using form As frmHome = Home()
            Dim shown As String() = Nothing
            Options(form, Sub(dialog) shown = {dialog.CBTB11.Checked, dialog.CBTB12.Checked, dialog.txtAll.Text,
                                               dialog.txtSelect.Text, dialog.txtInsert.Text, dialog.txtUpdate.Text,
                                               dialog.txtDelete.Text, dialog.txtView.Text, dialog.CBTB31.Checked,
                                               dialog.txtUserRole.Text})
            ' Assigning into the String array turns each check state into the text "True".
            Assert.Equal({"True", "True", "sproc_", "Select", "Insert", "Update", "Delete", "View", "True", "Public"}, shown)
        End Using
    End Sub

    <Fact>
    Sub OkSavesTheOptionsForTheNextProcedure()
        Using form As frmHome = Connected("Customers")
            Options(form, Sub(dialog)
                              dialog.txtAll.Text = "usp_"
                              dialog.txtSelect.Text = "Get"
                              dialog.CBTB11.Checked = False
                              dialog.CBTB31.Checked = False
                              dialog.btnOK.PerformClick()
                          End Sub)
            form.rbStoredProc.Checked = True
            Dim text As String = Generated(form, "CompanyName")
            ' With CBTB11 unticked, the procedure name loses the owner while the table inside
            ' keeps [dbo]; the new prefix and the Get suffix make up the name.
            Assert.Contains("CREATE PROCEDURE [usp_CustomersGet] ", text)
            Assert.Contains("[dbo].[Customers]", text)
            ' With CBTB31 unticked, no GRANT line is written.
            Assert.DoesNotContain("GRANT", text)
        End Using
    End Sub

    <Fact>
    Sub CancelKeepsTheStoredOptions()
        Using form As frmHome = Home()
            Options(form, Sub(dialog)
                              dialog.txtAll.Text = "usp_"
                              dialog.btnCancel.PerformClick()
                          End Sub)
            ' The settings store still holds the default prefix, so nothing typed before Cancel
            ' was saved.
            Assert.Equal("sproc_", GetSetting("ObdaTor", "Settings", "Prefix"))
        End Using
    End Sub

    <Fact>
    Sub ASuffixEqualToAnotherIsRefused()
        Using form As frmHome = Home()
            Dim kept As Boolean
            Dim seen As List(Of String) = Options(form, Sub(dialog)
                                                            dialog.TabControl1.SelectedTab = dialog.TabPage2
                                                            dialog.txtSelect.Focus()
                                                            ' Insert is already the insert operation's suffix,
                                                            ' so this value clashes.
                                                            dialog.txtSelect.Text = "Insert"
                                                            ' Moving focus runs the check; the refusal appears,
                                                            ' and focus is kept in txtSelect.
                                                            dialog.txtView.Focus()
                                                            kept = dialog.ActiveControl Is dialog.txtSelect
                                                            ' Puts the default back before Answering closes the
                                                            ' dialog.
                                                            dialog.txtSelect.Text = "Select"
                                                        End Sub)
            ' The first entry is the Options dialog itself, which has no message text; the second
            ' is the refusal.
            Assert.Equal({"Options: ", "ZenveRen: Prefix values should be unique."}, seen)
            Assert.True(kept)
        End Using
    End Sub

    ' Clicks the Options link as the mouse does and hands the dialog to answer.
    Private Function Options(form As frmHome, answer As Action(Of frmOptions)) As List(Of String)
        ' LinkLabel offers no public way to raise a click, so its protected OnLinkClicked is
        ' called through reflection with the first link.
        Return Answering(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                   Invoke(form.LinkLabel2, {New LinkLabelLinkClickedEventArgs(form.LinkLabel2.Links(0))}),
                         Sub(dialog) answer(CType(dialog, frmOptions)))
    End Function
End Class

' A settings dialog that loads its options from per-user stored settings under the application
' name "ObdaTor" and writes them back when OK is clicked. The load handler fills the controls,
' btnOK_Click persists the same keys, and btnCancel_Click closes without writing. The five
' operation prefix boxes each have a Validating handler that compares the box being left with the
' other four and keeps focus there while it matches one of them.
Option Strict On
Option Explicit On 
Imports System.Data.SqlClient
Imports System.Windows.Forms


#Region " Form Options "

Partial Public Class frmOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing or empty stored value makes the box checked. Otherwise CBool parses the text
        ' that CStr wrote on save, so "False" unchecks it. IIf evaluates both branches, so
        ' GetSetting is read twice.
        CBTB11.Checked = CBool(IIf(GetSetting("ObdaTor", "Settings", "CBTB11", "") = "", True, GetSetting("ObdaTor", "Settings", "CBTB11", "")))
        CBTB12.Checked = CBool(IIf(GetSetting("ObdaTor", "Settings", "CBTB12", "") = "", True, GetSetting("ObdaTor", "Settings", "CBTB12", "")))
        ' Passing the current text as the default means that on first run, with nothing stored
        ' yet, each box keeps the text it already holds.
        txtAll.Text = GetSetting("ObdaTor", "Settings", "Prefix", txtAll.Text)
        txtSelect.Text = GetSetting("ObdaTor", "Settings", "Select", txtSelect.Text)
        txtInsert.Text = GetSetting("ObdaTor", "Settings", "Insert", txtInsert.Text)
        txtUpdate.Text = GetSetting("ObdaTor", "Settings", "Update", txtUpdate.Text)
        txtDelete.Text = GetSetting("ObdaTor", "Settings", "Delete", txtDelete.Text)
        txtView.Text = GetSetting("ObdaTor", "Settings", "View", txtView.Text)
        CBTB31.Checked = CBool(IIf(GetSetting("ObdaTor", "Settings", "CBTB31", "") = "", True, GetSetting("ObdaTor", "Settings", "CBTB31", "")))
        txtUserRole.Text = GetSetting("ObdaTor", "Settings", "UserRole", txtUserRole.Text)
    End Sub


    ''' <summary>
    ''' Each key saved here matches the key read in frmOptions_Load, and booleans are stored as text
    ''' through CStr. Renaming a key on one side only would reset that option on the next load.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSetting("ObdaTor", "Settings", "CBTB11", CStr(CBTB11.Checked))
        SaveSetting("ObdaTor", "Settings", "CBTB12", CStr(CBTB12.Checked))

        SaveSetting("ObdaTor", "Settings", "Prefix", txtAll.Text)
        SaveSetting("ObdaTor", "Settings", "Select", txtSelect.Text)
        SaveSetting("ObdaTor", "Settings", "Insert", txtInsert.Text)
        SaveSetting("ObdaTor", "Settings", "Update", txtUpdate.Text)
        SaveSetting("ObdaTor", "Settings", "Delete", txtDelete.Text)
        SaveSetting("ObdaTor", "Settings", "View", txtView.Text)

        SaveSetting("ObdaTor", "Settings", "CBTB31", CStr(CBTB31.Checked))
        SaveSetting("ObdaTor", "Settings", "UserRole", txtUserRole.Text)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is written here, so any edits are discarded and the next load reads the previously
    ''' saved values again.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The comparison is exact and case-sensitive, and txtAll is not included. For example, "sel"
    ''' in both Select and Insert shows the message and sets e.Cancel, so focus stays here. Two
    ''' empty boxes also count as equal.
    ''' </summary>
    Private Sub txtSelect_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSelect.Validating
        If txtSelect.Text = txtInsert.Text Or txtSelect.Text = txtUpdate.Text Or txtSelect.Text = txtDelete.Text Or txtSelect.Text = txtView.Text Then
            MsgBox("Prefix values should be unique.", MsgBoxStyle.Critical, "ZenveRen")
            e.Cancel = True
        End If
    End Sub

    Private Sub txtInsert_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtInsert.Validating
        If txtInsert.Text = txtSelect.Text Or txtInsert.Text = txtUpdate.Text Or txtInsert.Text = txtDelete.Text Or txtInsert.Text = txtView.Text Then
            MsgBox("Prefix values should be unique.", MsgBoxStyle.Critical, "ZenveRen")
            e.Cancel = True
        End If
    End Sub

    Private Sub txtDelete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDelete.Validating
        If txtDelete.Text = txtSelect.Text Or txtDelete.Text = txtUpdate.Text Or txtDelete.Text = txtInsert.Text Or txtDelete.Text = txtView.Text Then
            MsgBox("Prefix values should be unique.", MsgBoxStyle.Critical, "ZenveRen")
            e.Cancel = True
        End If
    End Sub

    Private Sub txtUpdate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUpdate.Validating
        If txtUpdate.Text = txtSelect.Text Or txtUpdate.Text = txtDelete.Text Or txtUpdate.Text = txtInsert.Text Or txtUpdate.Text = txtView.Text Then
            MsgBox("Prefix values should be unique.", MsgBoxStyle.Critical, "ZenveRen")
            e.Cancel = True
        End If
    End Sub

    Private Sub txtView_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtView.Validating
        ' The last test is written with its operands reversed but compares the same pair as in the
        ' other handlers.
        If txtView.Text = txtSelect.Text Or txtView.Text = txtDelete.Text Or txtView.Text = txtInsert.Text Or txtUpdate.Text = txtView.Text Then
            MsgBox("Prefix values should be unique.", MsgBoxStyle.Critical, "ZenveRen")
            e.Cancel = True
        End If
    End Sub
End Class

#End Region

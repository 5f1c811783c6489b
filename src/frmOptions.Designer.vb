Option Strict On
Option Explicit On 

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAll As System.Windows.Forms.TextBox
    Friend WithEvents txtSelect As System.Windows.Forms.TextBox
    Friend WithEvents txtInsert As System.Windows.Forms.TextBox
    Friend WithEvents txtUpdate As System.Windows.Forms.TextBox
    Friend WithEvents txtDelete As System.Windows.Forms.TextBox
    Friend WithEvents CBTB11 As System.Windows.Forms.CheckBox
    Friend WithEvents CBTB12 As System.Windows.Forms.CheckBox
    Friend WithEvents CBTB31 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtUserRole As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtView As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.CBTB12 = New System.Windows.Forms.CheckBox
        Me.CBTB11 = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txtView = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDelete = New System.Windows.Forms.TextBox
        Me.txtUpdate = New System.Windows.Forms.TextBox
        Me.txtInsert = New System.Windows.Forms.TextBox
        Me.txtSelect = New System.Windows.Forms.TextBox
        Me.txtAll = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtUserRole = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CBTB31 = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(424, 184)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CBTB12)
        Me.TabPage1.Controls.Add(Me.CBTB11)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(416, 158)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Formatting"
        '
        'CBTB12
        '
        Me.CBTB12.Checked = True
        Me.CBTB12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBTB12.Location = New System.Drawing.Point(120, 48)
        Me.CBTB12.Name = "CBTB12"
        Me.CBTB12.Size = New System.Drawing.Size(208, 24)
        Me.CBTB12.TabIndex = 1
        Me.CBTB12.Text = "Use 'dbo' for tables"
        '
        'CBTB11
        '
        Me.CBTB11.Checked = True
        Me.CBTB11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBTB11.Location = New System.Drawing.Point(120, 24)
        Me.CBTB11.Name = "CBTB11"
        Me.CBTB11.Size = New System.Drawing.Size(208, 24)
        Me.CBTB11.TabIndex = 0
        Me.CBTB11.Text = "Use 'dbo' for stored procedure"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtView)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.txtDelete)
        Me.TabPage2.Controls.Add(Me.txtUpdate)
        Me.TabPage2.Controls.Add(Me.txtInsert)
        Me.TabPage2.Controls.Add(Me.txtSelect)
        Me.TabPage2.Controls.Add(Me.txtAll)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(416, 158)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Output Stored Procedure"
        '
        'txtView
        '
        Me.txtView.Location = New System.Drawing.Point(272, 128)
        Me.txtView.Name = "txtView"
        Me.txtView.Size = New System.Drawing.Size(112, 20)
        Me.txtView.TabIndex = 5
        Me.txtView.Text = "View"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(248, 23)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Add this suffix to all VIEW stored procedure:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDelete
        '
        Me.txtDelete.Location = New System.Drawing.Point(272, 104)
        Me.txtDelete.Name = "txtDelete"
        Me.txtDelete.Size = New System.Drawing.Size(112, 20)
        Me.txtDelete.TabIndex = 4
        Me.txtDelete.Text = "Delete"
        '
        'txtUpdate
        '
        Me.txtUpdate.Location = New System.Drawing.Point(272, 80)
        Me.txtUpdate.Name = "txtUpdate"
        Me.txtUpdate.Size = New System.Drawing.Size(112, 20)
        Me.txtUpdate.TabIndex = 3
        Me.txtUpdate.Text = "Update"
        '
        'txtInsert
        '
        Me.txtInsert.Location = New System.Drawing.Point(272, 56)
        Me.txtInsert.Name = "txtInsert"
        Me.txtInsert.Size = New System.Drawing.Size(112, 20)
        Me.txtInsert.TabIndex = 2
        Me.txtInsert.Text = "Insert"
        '
        'txtSelect
        '
        Me.txtSelect.Location = New System.Drawing.Point(272, 32)
        Me.txtSelect.Name = "txtSelect"
        Me.txtSelect.Size = New System.Drawing.Size(112, 20)
        Me.txtSelect.TabIndex = 1
        Me.txtSelect.Text = "Select"
        '
        'txtAll
        '
        Me.txtAll.Location = New System.Drawing.Point(272, 8)
        Me.txtAll.Name = "txtAll"
        Me.txtAll.Size = New System.Drawing.Size(112, 20)
        Me.txtAll.TabIndex = 0
        Me.txtAll.Text = "sproc_"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(248, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Add this suffix to all DELETE stored procedure:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(248, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Add this suffix to all UPDATE stored procedure:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(248, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Add this suffix to all INSERT stored procedure:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Add this suffix to all SELECT stored procedure:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Add this prefix to all stored procedure:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtUserRole)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.CBTB31)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(416, 158)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Grant Execution Rights"
        '
        'txtUserRole
        '
        Me.txtUserRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.txtUserRole.Location = New System.Drawing.Point(216, 48)
        Me.txtUserRole.Name = "txtUserRole"
        Me.txtUserRole.Size = New System.Drawing.Size(168, 21)
        Me.txtUserRole.Sorted = True
        Me.txtUserRole.TabIndex = 1
        Me.txtUserRole.Text = "public"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(24, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(184, 23)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Grant Execute access to user/role:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CBTB31
        '
        Me.CBTB31.Checked = True
        Me.CBTB31.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBTB31.Location = New System.Drawing.Point(40, 24)
        Me.CBTB31.Name = "CBTB31"
        Me.CBTB31.Size = New System.Drawing.Size(344, 24)
        Me.CBTB31.TabIndex = 0
        Me.CBTB31.Text = "Generate ""Grant Execute"" statement for each stored procedure"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(248, 200)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(344, 200)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(440, 231)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

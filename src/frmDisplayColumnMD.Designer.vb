Partial Public Class frmDisplayColumnMD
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
	Friend WithEvents cmbDisplayColumn As System.Windows.Forms.ComboBox
	Friend WithEvents lblColumnName As System.Windows.Forms.Label
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents lblHeading As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDisplayColumnMD))
		Me.lblColumnName = New System.Windows.Forms.Label
		Me.cmbDisplayColumn = New System.Windows.Forms.ComboBox
		Me.btnOK = New System.Windows.Forms.Button
		Me.lblHeading = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'lblColumnName
		'
		Me.lblColumnName.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.lblColumnName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblColumnName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblColumnName.Location = New System.Drawing.Point(40, 72)
		Me.lblColumnName.Name = "lblColumnName"
		Me.lblColumnName.Size = New System.Drawing.Size(168, 24)
		Me.lblColumnName.TabIndex = 0
		Me.lblColumnName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmbDisplayColumn
		'
		Me.cmbDisplayColumn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.cmbDisplayColumn.BackColor = System.Drawing.Color.Ivory
		Me.cmbDisplayColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbDisplayColumn.Location = New System.Drawing.Point(40, 104)
		Me.cmbDisplayColumn.Name = "cmbDisplayColumn"
		Me.cmbDisplayColumn.Size = New System.Drawing.Size(168, 21)
		Me.cmbDisplayColumn.TabIndex = 1
		'
		'btnOK
		'
		Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Location = New System.Drawing.Point(96, 136)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(64, 20)
		Me.btnOK.TabIndex = 3
		Me.btnOK.Text = "&OK"
		'
		'lblHeading
		'
		Me.lblHeading.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.lblHeading.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeading.Location = New System.Drawing.Point(40, 16)
		Me.lblHeading.Name = "lblHeading"
		Me.lblHeading.Size = New System.Drawing.Size(168, 48)
		Me.lblHeading.TabIndex = 4
		Me.lblHeading.Text = "Select 'DisplayMember' for the following Foreign-Field, 'Related to' Master-Tabl" & _
		"e"
		Me.lblHeading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmDisplayColumnMD
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(248, 165)
		Me.Controls.Add(Me.lblHeading)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.cmbDisplayColumn)
		Me.Controls.Add(Me.lblColumnName)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDisplayColumnMD"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "frmDisplayName"
		Me.ResumeLayout(False)

	End Sub

End Class

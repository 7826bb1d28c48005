<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddAssoc
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtRule As System.Windows.Forms.TextBox
    Friend WithEvents optExtension As System.Windows.Forms.RadioButton
    Friend WithEvents optStartsWith As System.Windows.Forms.RadioButton
    Friend WithEvents optContains As System.Windows.Forms.RadioButton
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtRule = New System.Windows.Forms.TextBox
        Me.optExtension = New System.Windows.Forms.RadioButton
        Me.optStartsWith = New System.Windows.Forms.RadioButton
        Me.optContains = New System.Windows.Forms.RadioButton
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtRule
        '
        Me.txtRule.Location = New System.Drawing.Point(8, 8)
        Me.txtRule.Name = "txtRule"
        Me.txtRule.Size = New System.Drawing.Size(304, 20)
        Me.txtRule.TabIndex = 0
        Me.txtRule.Text = ""
        '
        'optExtension
        '
        Me.optExtension.Checked = True
        Me.optExtension.Location = New System.Drawing.Point(8, 36)
        Me.optExtension.Name = "optExtension"
        Me.optExtension.Size = New System.Drawing.Size(304, 20)
        Me.optExtension.TabIndex = 1
        Me.optExtension.Text = "File extension"
        '
        'optStartsWith
        '
        Me.optStartsWith.Location = New System.Drawing.Point(8, 60)
        Me.optStartsWith.Name = "optStartsWith"
        Me.optStartsWith.Size = New System.Drawing.Size(304, 20)
        Me.optStartsWith.TabIndex = 2
        Me.optStartsWith.Text = "File name starts with"
        '
        'optContains
        '
        Me.optContains.Location = New System.Drawing.Point(8, 84)
        Me.optContains.Name = "optContains"
        Me.optContains.Size = New System.Drawing.Size(304, 20)
        Me.optContains.TabIndex = 3
        Me.optContains.Text = "File name contains"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(152, 112)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(76, 24)
        Me.btnAdd.TabIndex = 4
        Me.btnAdd.Text = "Add"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(236, 112)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'frmAddAssoc
        '
        Me.AcceptButton = Me.btnAdd
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(320, 144)
        Me.Controls.Add(Me.txtRule)
        Me.Controls.Add(Me.optExtension)
        Me.Controls.Add(Me.optStartsWith)
        Me.Controls.Add(Me.optContains)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddAssoc"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Rule"
        Me.ResumeLayout(False)

    End Sub

End Class

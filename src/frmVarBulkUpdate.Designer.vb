<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVarBulkUpdate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVarBulkUpdate))
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAbout = New System.Windows.Forms.Button
        Me.rdoRemoveVars = New System.Windows.Forms.RadioButton
        Me.rdoAddVars = New System.Windows.Forms.RadioButton
        Me.grpRemoveVars = New System.Windows.Forms.GroupBox
        Me.btnSelectClearAll = New System.Windows.Forms.Button
        Me.grpAddVars = New System.Windows.Forms.GroupBox
        Me.chkAppendMultiSelectVars = New System.Windows.Forms.CheckBox
        Me.chkListSelectToAdd = New System.Windows.Forms.CheckedListBox
        Me.cmbVariableToAdd = New System.Windows.Forms.ComboBox
        Me.txtVariableValueToAdd = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkListRemoveVariables = New System.Windows.Forms.CheckedListBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.grpRemoveVars.SuspendLayout()
        Me.grpAddVars.SuspendLayout()
        Me.SuspendLayout()
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "AuthorIT Objects.xml"
        Me.dlgOpen.Filter = "AuthorIT XML (*.xml)|*.xml|All files (*.*)|*.*"
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "xml"
        Me.dlgSave.Filter = "AuthorIT XML (*.xml)|*.xml|All files (*.*)|*.*"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(216, 494)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "&Go"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(297, 494)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAbout.Location = New System.Drawing.Point(21, 494)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(75, 23)
        Me.btnAbout.TabIndex = 19
        Me.btnAbout.Text = "About"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'rdoRemoveVars
        '
        Me.rdoRemoveVars.AutoSize = True
        Me.rdoRemoveVars.Location = New System.Drawing.Point(19, 13)
        Me.rdoRemoveVars.Name = "rdoRemoveVars"
        Me.rdoRemoveVars.Size = New System.Drawing.Size(65, 17)
        Me.rdoRemoveVars.TabIndex = 20
        Me.rdoRemoveVars.TabStop = True
        Me.rdoRemoveVars.Text = "Remove"
        Me.rdoRemoveVars.UseVisualStyleBackColor = True
        '
        'rdoAddVars
        '
        Me.rdoAddVars.AutoSize = True
        Me.rdoAddVars.Location = New System.Drawing.Point(90, 12)
        Me.rdoAddVars.Name = "rdoAddVars"
        Me.rdoAddVars.Size = New System.Drawing.Size(84, 17)
        Me.rdoAddVars.TabIndex = 21
        Me.rdoAddVars.TabStop = True
        Me.rdoAddVars.Text = "Add/Update"
        Me.rdoAddVars.UseVisualStyleBackColor = True
        '
        'grpRemoveVars
        '
        Me.grpRemoveVars.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRemoveVars.Controls.Add(Me.btnSelectClearAll)
        Me.grpRemoveVars.Controls.Add(Me.Label1)
        Me.grpRemoveVars.Controls.Add(Me.chkListRemoveVariables)
        Me.grpRemoveVars.Location = New System.Drawing.Point(19, 36)
        Me.grpRemoveVars.Name = "grpRemoveVars"
        Me.grpRemoveVars.Size = New System.Drawing.Size(351, 434)
        Me.grpRemoveVars.TabIndex = 22
        Me.grpRemoveVars.TabStop = False
        Me.grpRemoveVars.Text = "Remove Variable Assignments"
        '
        'btnSelectClearAll
        '
        Me.btnSelectClearAll.Location = New System.Drawing.Point(253, 11)
        Me.btnSelectClearAll.Name = "btnSelectClearAll"
        Me.btnSelectClearAll.Size = New System.Drawing.Size(92, 23)
        Me.btnSelectClearAll.TabIndex = 24
        Me.btnSelectClearAll.Text = "Select/clear all"
        Me.btnSelectClearAll.UseVisualStyleBackColor = True
        '
        'grpAddVars
        '
        Me.grpAddVars.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAddVars.Controls.Add(Me.chkAppendMultiSelectVars)
        Me.grpAddVars.Controls.Add(Me.chkListSelectToAdd)
        Me.grpAddVars.Controls.Add(Me.cmbVariableToAdd)
        Me.grpAddVars.Controls.Add(Me.txtVariableValueToAdd)
        Me.grpAddVars.Controls.Add(Me.Label3)
        Me.grpAddVars.Controls.Add(Me.Label2)
        Me.grpAddVars.Location = New System.Drawing.Point(21, 37)
        Me.grpAddVars.Name = "grpAddVars"
        Me.grpAddVars.Size = New System.Drawing.Size(345, 434)
        Me.grpAddVars.TabIndex = 23
        Me.grpAddVars.TabStop = False
        Me.grpAddVars.Text = "Add/Update Variable Assignments"
        '
        'chkAppendMultiSelectVars
        '
        Me.chkAppendMultiSelectVars.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAppendMultiSelectVars.AutoSize = True
        Me.chkAppendMultiSelectVars.Location = New System.Drawing.Point(116, 405)
        Me.chkAppendMultiSelectVars.Name = "chkAppendMultiSelectVars"
        Me.chkAppendMultiSelectVars.Size = New System.Drawing.Size(126, 17)
        Me.chkAppendMultiSelectVars.TabIndex = 89
        Me.chkAppendMultiSelectVars.Text = "Append new values?"
        Me.chkAppendMultiSelectVars.UseVisualStyleBackColor = True
        '
        'chkListSelectToAdd
        '
        Me.chkListSelectToAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkListSelectToAdd.CheckOnClick = True
        Me.chkListSelectToAdd.FormattingEnabled = True
        Me.chkListSelectToAdd.Location = New System.Drawing.Point(116, 50)
        Me.chkListSelectToAdd.Name = "chkListSelectToAdd"
        Me.chkListSelectToAdd.Size = New System.Drawing.Size(221, 349)
        Me.chkListSelectToAdd.TabIndex = 2
        '
        'cmbVariableToAdd
        '
        Me.cmbVariableToAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbVariableToAdd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVariableToAdd.FormattingEnabled = True
        Me.cmbVariableToAdd.Location = New System.Drawing.Point(116, 23)
        Me.cmbVariableToAdd.Name = "cmbVariableToAdd"
        Me.cmbVariableToAdd.Size = New System.Drawing.Size(221, 21)
        Me.cmbVariableToAdd.TabIndex = 0
        '
        'txtVariableValueToAdd
        '
        Me.txtVariableValueToAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVariableValueToAdd.Location = New System.Drawing.Point(116, 53)
        Me.txtVariableValueToAdd.Name = "txtVariableValueToAdd"
        Me.txtVariableValueToAdd.Size = New System.Drawing.Size(221, 20)
        Me.txtVariableValueToAdd.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Variable Value:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Variable to Assign:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select variables to REMOVE:"
        '
        'chkListRemoveVariables
        '
        Me.chkListRemoveVariables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkListRemoveVariables.CheckOnClick = True
        Me.chkListRemoveVariables.FormattingEnabled = True
        Me.chkListRemoveVariables.Location = New System.Drawing.Point(7, 36)
        Me.chkListRemoveVariables.Name = "chkListRemoveVariables"
        Me.chkListRemoveVariables.Size = New System.Drawing.Size(338, 394)
        Me.chkListRemoveVariables.TabIndex = 0
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(23, 473)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(29, 13)
        Me.LinkLabel1.TabIndex = 24
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Help"
        '
        'frmVarBulkUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(383, 527)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.grpAddVars)
        Me.Controls.Add(Me.grpRemoveVars)
        Me.Controls.Add(Me.rdoAddVars)
        Me.Controls.Add(Me.rdoRemoveVars)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(399, 566)
        Me.Name = "frmVarBulkUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bulk Variable Update"
        Me.grpRemoveVars.ResumeLayout(False)
        Me.grpRemoveVars.PerformLayout()
        Me.grpAddVars.ResumeLayout(False)
        Me.grpAddVars.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents rdoRemoveVars As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAddVars As System.Windows.Forms.RadioButton
    Friend WithEvents grpRemoveVars As System.Windows.Forms.GroupBox
    Friend WithEvents chkListRemoveVariables As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpAddVars As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVariableValueToAdd As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbVariableToAdd As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents chkListSelectToAdd As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkAppendMultiSelectVars As System.Windows.Forms.CheckBox
    Friend WithEvents btnSelectClearAll As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVariableUpdateViaCSV
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVariableUpdateViaCSV))
        Me.btnProcessObjectFromFile = New System.Windows.Forms.Button()
        Me.txtCSVFile = New System.Windows.Forms.TextBox()
        Me.dlgOpenCSVFile = New System.Windows.Forms.OpenFileDialog()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkCheckOnly = New System.Windows.Forms.CheckBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.chkAppendMultiSelectVars = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnProcessObjectFromFile
        '
        Me.btnProcessObjectFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcessObjectFromFile.Location = New System.Drawing.Point(510, 10)
        Me.btnProcessObjectFromFile.Name = "btnProcessObjectFromFile"
        Me.btnProcessObjectFromFile.Size = New System.Drawing.Size(75, 23)
        Me.btnProcessObjectFromFile.TabIndex = 17
        Me.btnProcessObjectFromFile.Text = "Browse..."
        Me.btnProcessObjectFromFile.UseVisualStyleBackColor = True
        '
        'txtCSVFile
        '
        Me.txtCSVFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCSVFile.Location = New System.Drawing.Point(115, 12)
        Me.txtCSVFile.Name = "txtCSVFile"
        Me.txtCSVFile.Size = New System.Drawing.Size(388, 20)
        Me.txtCSVFile.TabIndex = 16
        '
        'dlgOpenCSVFile
        '
        Me.dlgOpenCSVFile.DefaultExt = "csv"
        Me.dlgOpenCSVFile.FileName = "OpenFileDialog1"
        Me.dlgOpenCSVFile.Filter = "Comma Separated Values (CSV)|*.csv"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(428, 117)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 82
        Me.btnOK.Text = "&Go"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(510, 117)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 83
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Load from CSV file:"
        '
        'chkCheckOnly
        '
        Me.chkCheckOnly.AutoSize = True
        Me.chkCheckOnly.Location = New System.Drawing.Point(115, 61)
        Me.chkCheckOnly.Name = "chkCheckOnly"
        Me.chkCheckOnly.Size = New System.Drawing.Size(212, 17)
        Me.chkCheckOnly.TabIndex = 85
        Me.chkCheckOnly.Text = "Check file only - do not assign variables"
        Me.chkCheckOnly.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 130)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(225, 13)
        Me.LinkLabel1.TabIndex = 87
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Help and information about the CSV file syntax"
        '
        'chkAppendMultiSelectVars
        '
        Me.chkAppendMultiSelectVars.AutoSize = True
        Me.chkAppendMultiSelectVars.Location = New System.Drawing.Point(115, 38)
        Me.chkAppendMultiSelectVars.Name = "chkAppendMultiSelectVars"
        Me.chkAppendMultiSelectVars.Size = New System.Drawing.Size(247, 17)
        Me.chkAppendMultiSelectVars.TabIndex = 88
        Me.chkAppendMultiSelectVars.Text = "Append new values? (for multi-select variables)"
        Me.chkAppendMultiSelectVars.UseVisualStyleBackColor = True
        '
        'frmVariableUpdateViaCSV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 152)
        Me.Controls.Add(Me.chkAppendMultiSelectVars)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.chkCheckOnly)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnProcessObjectFromFile)
        Me.Controls.Add(Me.txtCSVFile)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(613, 172)
        Me.Name = "frmVariableUpdateViaCSV"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bulk Variable Update from File"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnProcessObjectFromFile As System.Windows.Forms.Button
    Friend WithEvents txtCSVFile As System.Windows.Forms.TextBox
    Friend WithEvents dlgOpenCSVFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkCheckOnly As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents chkAppendMultiSelectVars As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOption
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
        Me.LabelAddPath = New System.Windows.Forms.Label
        Me.ComboBoxAddPath = New System.Windows.Forms.ComboBox
        Me.CheckBoxPrefixWithNumber = New System.Windows.Forms.CheckBox
        Me.CheckBoxAskDelFile = New System.Windows.Forms.CheckBox
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelAddPath
        '
        Me.LabelAddPath.AutoSize = True
        Me.LabelAddPath.Location = New System.Drawing.Point(8, 12)
        Me.LabelAddPath.Name = "LabelAddPath"
        Me.LabelAddPath.Size = New System.Drawing.Size(160, 13)
        Me.LabelAddPath.TabIndex = 0
        Me.LabelAddPath.Text = "Folder layout under the target:"
        '
        'ComboBoxAddPath
        '
        Me.ComboBoxAddPath.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAddPath.FormattingEnabled = True
        Me.ComboBoxAddPath.Items.AddRange(New Object() {"File only", "Playlist name as folder", "Whole path of the file", "Last folder of the file", "Last two folders of the file", "All folders but the first", "All folders but the first two"})
        Me.ComboBoxAddPath.Location = New System.Drawing.Point(8, 30)
        Me.ComboBoxAddPath.Name = "ComboBoxAddPath"
        Me.ComboBoxAddPath.Size = New System.Drawing.Size(300, 21)
        Me.ComboBoxAddPath.TabIndex = 1
        '
        'CheckBoxPrefixWithNumber
        '
        Me.CheckBoxPrefixWithNumber.AutoSize = True
        Me.CheckBoxPrefixWithNumber.Location = New System.Drawing.Point(8, 62)
        Me.CheckBoxPrefixWithNumber.Name = "CheckBoxPrefixWithNumber"
        Me.CheckBoxPrefixWithNumber.Size = New System.Drawing.Size(200, 17)
        Me.CheckBoxPrefixWithNumber.TabIndex = 2
        Me.CheckBoxPrefixWithNumber.Text = "Number the files in playlist order"
        Me.CheckBoxPrefixWithNumber.UseVisualStyleBackColor = True
        '
        'CheckBoxAskDelFile
        '
        Me.CheckBoxAskDelFile.AutoSize = True
        Me.CheckBoxAskDelFile.Location = New System.Drawing.Point(8, 85)
        Me.CheckBoxAskDelFile.Name = "CheckBoxAskDelFile"
        Me.CheckBoxAskDelFile.Size = New System.Drawing.Size(138, 17)
        Me.CheckBoxAskDelFile.TabIndex = 3
        Me.CheckBoxAskDelFile.Text = "Ask before deleting files"
        Me.CheckBoxAskDelFile.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(158, 112)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(72, 21)
        Me.ButtonOk.TabIndex = 4
        Me.ButtonOk.Text = "Ok"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(236, 112)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(72, 21)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'FormOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 141)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.CheckBoxAskDelFile)
        Me.Controls.Add(Me.CheckBoxPrefixWithNumber)
        Me.Controls.Add(Me.ComboBoxAddPath)
        Me.Controls.Add(Me.LabelAddPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelAddPath As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAddPath As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxPrefixWithNumber As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAskDelFile As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class

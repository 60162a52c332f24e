<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMissingFile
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
        Me.LabelMissingFile = New System.Windows.Forms.Label
        Me.ListBoxMissingFile = New System.Windows.Forms.ListBox
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelMissingFile
        '
        Me.LabelMissingFile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMissingFile.Location = New System.Drawing.Point(8, 5)
        Me.LabelMissingFile.Name = "LabelMissingFile"
        Me.LabelMissingFile.Size = New System.Drawing.Size(509, 36)
        Me.LabelMissingFile.TabIndex = 1
        Me.LabelMissingFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBoxMissingFile
        '
        Me.ListBoxMissingFile.FormattingEnabled = True
        Me.ListBoxMissingFile.HorizontalScrollbar = True
        Me.ListBoxMissingFile.Location = New System.Drawing.Point(8, 49)
        Me.ListBoxMissingFile.Name = "ListBoxMissingFile"
        Me.ListBoxMissingFile.Size = New System.Drawing.Size(509, 186)
        Me.ListBoxMissingFile.TabIndex = 2
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(445, 241)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(72, 21)
        Me.ButtonOk.TabIndex = 3
        Me.ButtonOk.Text = "Ok"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'FormMissingFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 269)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ListBoxMissingFile)
        Me.Controls.Add(Me.LabelMissingFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMissingFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Missing Files"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelMissingFile As System.Windows.Forms.Label
    Friend WithEvents ListBoxMissingFile As System.Windows.Forms.ListBox
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
End Class

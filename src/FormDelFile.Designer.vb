<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDelFile
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDelFile))
        Me.LabelDelFile = New System.Windows.Forms.Label
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ListBoxDelFile = New System.Windows.Forms.ListBox
        Me.CheckBoxAskDelFile = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'LabelDelFile
        '
        Me.LabelDelFile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDelFile.Location = New System.Drawing.Point(8, 5)
        Me.LabelDelFile.Name = "LabelDelFile"
        Me.LabelDelFile.Size = New System.Drawing.Size(509, 36)
        Me.LabelDelFile.TabIndex = 1
        Me.LabelDelFile.Text = "Test"
        Me.LabelDelFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonOk
        '
        Me.ButtonOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOk.Location = New System.Drawing.Point(367, 241)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(72, 21)
        Me.ButtonOk.TabIndex = 2
        Me.ButtonOk.Text = "Ok"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(445, 241)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(72, 21)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ListBoxDelFile
        '
        Me.ListBoxDelFile.FormattingEnabled = True
        Me.ListBoxDelFile.HorizontalScrollbar = True
        Me.ListBoxDelFile.Location = New System.Drawing.Point(8, 49)
        Me.ListBoxDelFile.Name = "ListBoxDelFile"
        Me.ListBoxDelFile.Size = New System.Drawing.Size(509, 186)
        Me.ListBoxDelFile.TabIndex = 4
        '
        'CheckBoxAskDelFile
        '
        Me.CheckBoxAskDelFile.AutoSize = True
        Me.CheckBoxAskDelFile.Location = New System.Drawing.Point(12, 244)
        Me.CheckBoxAskDelFile.Name = "CheckBoxAskDelFile"
        Me.CheckBoxAskDelFile.Size = New System.Drawing.Size(138, 17)
        Me.CheckBoxAskDelFile.TabIndex = 5
        Me.CheckBoxAskDelFile.Text = "Ask before deleting files"
        Me.CheckBoxAskDelFile.UseVisualStyleBackColor = True
        Me.CheckBoxAskDelFile.Visible = False
        '
        'FormDelFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 269)
        Me.Controls.Add(Me.CheckBoxAskDelFile)
        Me.Controls.Add(Me.ListBoxDelFile)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.LabelDelFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDelFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File to Remove"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelDelFile As System.Windows.Forms.Label
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ListBoxDelFile As System.Windows.Forms.ListBox
    Friend WithEvents CheckBoxAskDelFile As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.TextBoxTargetDir = New System.Windows.Forms.TextBox
        Me.GroupBoxM3UFile = New System.Windows.Forms.GroupBox
        Me.LabelSize = New System.Windows.Forms.Label
        Me.LabelFile = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonRemoveM3UFile = New System.Windows.Forms.Button
        Me.ButtonAddM3UFile = New System.Windows.Forms.Button
        Me.ListBoxM3UFile = New System.Windows.Forms.ListBox
        Me.ButtonSync = New System.Windows.Forms.Button
        Me.ProgressBarTotal = New System.Windows.Forms.ProgressBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.ButtonBrowseTargetDir = New System.Windows.Forms.Button
        Me.LabelStatus = New System.Windows.Forms.Label
        Me.ButtonAbout = New System.Windows.Forms.Button
        Me.LabelFileDone = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ProgressBarFile = New System.Windows.Forms.ProgressBar
        Me.LabelFileSize = New System.Windows.Forms.Label
        Me.ButtonOption = New System.Windows.Forms.Button
        Me.GroupBoxM3UFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxTargetDir
        '
        Me.TextBoxTargetDir.Location = New System.Drawing.Point(52, 186)
        Me.TextBoxTargetDir.Name = "TextBoxTargetDir"
        Me.TextBoxTargetDir.Size = New System.Drawing.Size(300, 20)
        Me.TextBoxTargetDir.TabIndex = 3
        '
        'GroupBoxM3UFile
        '
        Me.GroupBoxM3UFile.Controls.Add(Me.LabelSize)
        Me.GroupBoxM3UFile.Controls.Add(Me.LabelFile)
        Me.GroupBoxM3UFile.Controls.Add(Me.Label2)
        Me.GroupBoxM3UFile.Controls.Add(Me.Label1)
        Me.GroupBoxM3UFile.Controls.Add(Me.ButtonRemoveM3UFile)
        Me.GroupBoxM3UFile.Controls.Add(Me.ButtonAddM3UFile)
        Me.GroupBoxM3UFile.Controls.Add(Me.ListBoxM3UFile)
        Me.GroupBoxM3UFile.Location = New System.Drawing.Point(8, 1)
        Me.GroupBoxM3UFile.Name = "GroupBoxM3UFile"
        Me.GroupBoxM3UFile.Size = New System.Drawing.Size(564, 179)
        Me.GroupBoxM3UFile.TabIndex = 2
        Me.GroupBoxM3UFile.TabStop = False
        Me.GroupBoxM3UFile.Text = "M3U Synchronization List"
        '
        'LabelSize
        '
        Me.LabelSize.Location = New System.Drawing.Point(188, 156)
        Me.LabelSize.Name = "LabelSize"
        Me.LabelSize.Size = New System.Drawing.Size(86, 13)
        Me.LabelSize.TabIndex = 7
        '
        'LabelFile
        '
        Me.LabelFile.Location = New System.Drawing.Point(68, 156)
        Me.LabelFile.Name = "LabelFile"
        Me.LabelFile.Size = New System.Drawing.Size(78, 13)
        Me.LabelFile.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(152, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Size:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "MP3 Files:"
        '
        'ButtonRemoveM3UFile
        '
        Me.ButtonRemoveM3UFile.Location = New System.Drawing.Point(479, 44)
        Me.ButtonRemoveM3UFile.Name = "ButtonRemoveM3UFile"
        Me.ButtonRemoveM3UFile.Size = New System.Drawing.Size(79, 24)
        Me.ButtonRemoveM3UFile.TabIndex = 2
        Me.ButtonRemoveM3UFile.Text = "Remove"
        Me.ButtonRemoveM3UFile.UseVisualStyleBackColor = True
        '
        'ButtonAddM3UFile
        '
        Me.ButtonAddM3UFile.Location = New System.Drawing.Point(479, 18)
        Me.ButtonAddM3UFile.Name = "ButtonAddM3UFile"
        Me.ButtonAddM3UFile.Size = New System.Drawing.Size(79, 24)
        Me.ButtonAddM3UFile.TabIndex = 1
        Me.ButtonAddM3UFile.Text = "Add"
        Me.ButtonAddM3UFile.UseVisualStyleBackColor = True
        '
        'ListBoxM3UFile
        '
        Me.ListBoxM3UFile.AllowDrop = True
        Me.ListBoxM3UFile.FormattingEnabled = True
        Me.ListBoxM3UFile.Location = New System.Drawing.Point(6, 19)
        Me.ListBoxM3UFile.Name = "ListBoxM3UFile"
        Me.ListBoxM3UFile.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ListBoxM3UFile.Size = New System.Drawing.Size(467, 134)
        Me.ListBoxM3UFile.TabIndex = 0
        '
        'ButtonSync
        '
        Me.ButtonSync.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ButtonSync.Image = CType(resources.GetObject("ButtonSync.Image"), System.Drawing.Image)
        Me.ButtonSync.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonSync.Location = New System.Drawing.Point(430, 185)
        Me.ButtonSync.Name = "ButtonSync"
        Me.ButtonSync.Size = New System.Drawing.Size(51, 51)
        Me.ButtonSync.TabIndex = 5
        Me.ButtonSync.Tag = ""
        Me.ButtonSync.Text = "Sync"
        Me.ButtonSync.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonSync.UseVisualStyleBackColor = True
        '
        'ProgressBarTotal
        '
        Me.ProgressBarTotal.Location = New System.Drawing.Point(8, 270)
        Me.ProgressBarTotal.Name = "ProgressBarTotal"
        Me.ProgressBarTotal.Size = New System.Drawing.Size(424, 21)
        Me.ProgressBarTotal.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 189)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Target:"
        '
        'ButtonBrowseTargetDir
        '
        Me.ButtonBrowseTargetDir.Location = New System.Drawing.Point(358, 186)
        Me.ButtonBrowseTargetDir.Name = "ButtonBrowseTargetDir"
        Me.ButtonBrowseTargetDir.Size = New System.Drawing.Size(66, 21)
        Me.ButtonBrowseTargetDir.TabIndex = 4
        Me.ButtonBrowseTargetDir.Text = "Browse..."
        Me.ButtonBrowseTargetDir.UseVisualStyleBackColor = True
        '
        'LabelStatus
        '
        Me.LabelStatus.Location = New System.Drawing.Point(8, 219)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(416, 13)
        Me.LabelStatus.TabIndex = 8
        '
        'ButtonAbout
        '
        Me.ButtonAbout.BackgroundImage = CType(resources.GetObject("ButtonAbout.BackgroundImage"), System.Drawing.Image)
        Me.ButtonAbout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ButtonAbout.Location = New System.Drawing.Point(487, 213)
        Me.ButtonAbout.Name = "ButtonAbout"
        Me.ButtonAbout.Size = New System.Drawing.Size(79, 24)
        Me.ButtonAbout.TabIndex = 7
        Me.ButtonAbout.Text = "About..."
        Me.ButtonAbout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAbout.UseVisualStyleBackColor = True
        '
        'LabelFileDone
        '
        Me.LabelFileDone.Location = New System.Drawing.Point(438, 275)
        Me.LabelFileDone.Name = "LabelFileDone"
        Me.LabelFileDone.Size = New System.Drawing.Size(135, 13)
        Me.LabelFileDone.TabIndex = 10
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ButtonCancel.Image = CType(resources.GetObject("ButtonCancel.Image"), System.Drawing.Image)
        Me.ButtonCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCancel.Location = New System.Drawing.Point(430, 185)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(51, 51)
        Me.ButtonCancel.TabIndex = 11
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ProgressBarFile
        '
        Me.ProgressBarFile.Location = New System.Drawing.Point(8, 243)
        Me.ProgressBarFile.Name = "ProgressBarFile"
        Me.ProgressBarFile.Size = New System.Drawing.Size(424, 21)
        Me.ProgressBarFile.TabIndex = 12
        '
        'LabelFileSize
        '
        Me.LabelFileSize.Location = New System.Drawing.Point(438, 248)
        Me.LabelFileSize.Name = "LabelFileSize"
        Me.LabelFileSize.Size = New System.Drawing.Size(135, 13)
        Me.LabelFileSize.TabIndex = 13
        '
        'ButtonOption
        '
        Me.ButtonOption.BackgroundImage = CType(resources.GetObject("ButtonOption.BackgroundImage"), System.Drawing.Image)
        Me.ButtonOption.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ButtonOption.Location = New System.Drawing.Point(487, 186)
        Me.ButtonOption.Name = "ButtonOption"
        Me.ButtonOption.Size = New System.Drawing.Size(79, 24)
        Me.ButtonOption.TabIndex = 6
        Me.ButtonOption.Text = "Options..."
        Me.ButtonOption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonOption.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 297)
        Me.Controls.Add(Me.ButtonOption)
        Me.Controls.Add(Me.LabelFileSize)
        Me.Controls.Add(Me.ProgressBarFile)
        Me.Controls.Add(Me.LabelFileDone)
        Me.Controls.Add(Me.ButtonAbout)
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.ButtonBrowseTargetDir)
        Me.Controls.Add(Me.ButtonSync)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ProgressBarTotal)
        Me.Controls.Add(Me.GroupBoxM3UFile)
        Me.Controls.Add(Me.TextBoxTargetDir)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.GroupBoxM3UFile.ResumeLayout(False)
        Me.GroupBoxM3UFile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxTargetDir As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxM3UFile As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonRemoveM3UFile As System.Windows.Forms.Button
    Friend WithEvents ButtonAddM3UFile As System.Windows.Forms.Button
    Friend WithEvents ListBoxM3UFile As System.Windows.Forms.ListBox
    Friend WithEvents ButtonSync As System.Windows.Forms.Button
    Friend WithEvents ProgressBarTotal As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelSize As System.Windows.Forms.Label
    Friend WithEvents LabelFile As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonBrowseTargetDir As System.Windows.Forms.Button
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents ButtonAbout As System.Windows.Forms.Button
    Friend WithEvents LabelFileDone As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ProgressBarFile As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelFileSize As System.Windows.Forms.Label
    Friend WithEvents ButtonOption As System.Windows.Forms.Button

End Class

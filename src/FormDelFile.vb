Option Strict Off
Option Explicit On

Public Class FormDelFile
    Private Sub FormDelFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As UInteger
        Dim strMsg As String
        CheckBoxAskDelFile.Checked = Opt.AskDelFile
        ListBoxDelFile.Items.Clear()
        For I = 0 To UBound(FileToDeleteList)
            ListBoxDelFile.Items.Add(FileToDeleteList(I))
        Next I
        If I > 1 Then
            strMsg = "The following " & I & " files are not in the specified playlist." & vbCrLf
        Else
            strMsg = "The following file is not in the specified playlist." & vbCrLf
        End If
        strMsg = strMsg & "Do you want to remove them from the target?"
        LabelDelFile.Text = strMsg
        ' Reset here so closing by Cancel or the title bar deletes nothing; only Ok sets a count.
        FileToDelete = 0
    End Sub
    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' Ok accepts every listed file at once, while Cancel keeps the zero set during load.
        FileToDelete = UBound(FileToDeleteList) + 1
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub CheckBoxAskDelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Writes the checkbox state back to the shared option that the load handler reads into the
        ' checkbox.
        Opt.AskDelFile = CheckBoxAskDelFile.Checked
    End Sub
End Class

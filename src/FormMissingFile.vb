' Lists the files the sync found missing from the source. On load it copies the first FileMissing
' entries of the shared FileMissingList into the list box and states their count, and OK only
' closes the form.
Option Strict Off
Option Explicit On

Public Class FormMissingFile
    Private Sub FormMissingFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer

        ListBoxMissingFile.Items.Clear()
        For I = 0 To FileMissing - 1
            ListBoxMissingFile.Items.Add(FileMissingList(I))
        Next I
        LabelMissingFile.Text = "The following " & FileMissing & " file(s) specified in the playlist does not exist."
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Me.Close()
    End Sub
End Class

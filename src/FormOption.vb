' Edits three of the shared options in Opt: loading copies AddPath, PrefixWithNumber and
' AskDelFile into the controls, OK writes them back and closes, and Cancel closes with Opt
' unchanged. Storing them is left to SaveOption.
Option Strict Off
Option Explicit On

Public Class FormOption
    Private Sub FormOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The index itself is the stored AddPath layout code, 0 to 6, so the combo's item order
        ' must match those codes.
        ComboBoxAddPath.SelectedIndex = Opt.AddPath
        CheckBoxPrefixWithNumber.Checked = Opt.PrefixWithNumber
        CheckBoxAskDelFile.Checked = Opt.AskDelFile
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Opt.AddPath = ComboBoxAddPath.SelectedIndex
        Opt.PrefixWithNumber = CheckBoxPrefixWithNumber.Checked
        Opt.AskDelFile = CheckBoxAskDelFile.Checked
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
End Class

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a scratch folder, the main window started as the program starts it, and
''' the answers to the modal dialogs that a test's own click opens.
''' </summary>
Module Helper
    ''' <summary>
    ''' A new empty folder; its files are written with WriteFile.
    ''' </summary>
    Function NewFolder() As String
        NewFolder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(NewFolder)
    End Function

    ''' <summary>
    ''' Writes Text to Folder\Name (Name may hold "\" sub-folders) and returns the full path.
    ''' </summary>
    Function WriteFile(ByVal Folder As String, ByVal Name As String, ByVal Text As String) As String
        WriteFile = Path.Combine(Folder, Name.Replace("\", "/"))
        Directory.CreateDirectory(Path.GetDirectoryName(WriteFile))
        File.WriteAllText(WriteFile, Text)
    End Function

    ''' <summary>
    ''' Saves Opt as the settings of the previous session, then opens the main window on them.
    ''' </summary>
    Function StartMain(ByVal Target As String, ByVal ParamArray M3UList() As String) As FormMain
        Opt.Target = Target
        Opt.M3UListSize = M3UList.Length
        Opt.M3UList = M3UList
        SaveOption()
        StartMain = New FormMain
        StartMain.Show()
        Application.DoEvents()
    End Function
End Module

''' <summary>
''' While it lives, closes each message box that comes up, keeping its text in Messages, and hands
''' any other modal form to Answer.
''' </summary>
Class DialogAnswer
    Implements IDisposable

    Public Messages As New List(Of String)
    Private ReadOnly Answer As Action(Of Form)
    Private WithEvents TimerAnswer As New Timer With {.Interval = 100}

    Sub New(Optional ByVal Answer As Action(Of Form) = Nothing)
        Me.Answer = Answer
        TimerAnswer.Start()
    End Sub

    Private Sub TimerAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerAnswer.Tick
        Dim PrivateInstance = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Dialog.Modal AndAlso Dialog.Visible Then
                TimerAnswer.Stop()
                Dim Field = Dialog.GetType().GetField("msgbox_text", PrivateInstance)
                If Field IsNot Nothing Then
                    Messages.Add(Field.GetValue(Dialog))
                    Dialog.Close()
                ElseIf Answer IsNot Nothing Then
                    Answer(Dialog)
                End If
                TimerAnswer.Start()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TimerAnswer.Dispose()
    End Sub
End Class

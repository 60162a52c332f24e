''' <summary>
''' Tests of the sync run from the main window, each in its own scratch folder with a Target
''' subfolder; Dispose deletes that folder after each test, as xUnit makes a new instance per test.
''' Sync clicks the sync button while a DialogAnswer closes message boxes and hands the delete and
''' missing-file dialogs to a callback, returning the message texts. TargetFiles lists what ended up
''' under Target as sorted relative paths, so layouts and deletions compare exactly. The tests cover
''' folder layouts and numbering, skipping up-to-date copies, deleting extra files, missing songs,
''' copy failures, empty targets, cancelling and free space.
''' </summary>
Public Class SyncTest
    Implements IDisposable

    Private ReadOnly Folder As String = NewFolder()
    Private ReadOnly Target As String = Path.Combine(Folder, "Target")

    ''' <summary>
    ''' Runs a sync from the main window, with Answer given the dialogs it opens; returns the
    ''' texts of the message boxes it showed.
    ''' </summary>
    Private Function Sync(ByVal Main As FormMain, Optional ByVal Answer As Action(Of Form) = Nothing) As List(Of String)
        Using Answers As New DialogAnswer(Answer)
            Main.ButtonSync.PerformClick()
            Sync = Answers.Messages
        End Using
    End Function

    Private Function TargetFiles() As String()
        ' Cuts Target and its separator off each path and sorts ordinally, so the result can be
        ' compared with an ordered expectation whatever order the directory gives.
        TargetFiles = Directory.GetFiles(Target, "*", SearchOption.AllDirectories).Select(Function(F) F.Substring(Target.Length + 1)).OrderBy(Function(F) F, StringComparer.Ordinal).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Sub CopiesSongsOfSeveralPlaylistsInTheLayoutAndNumberingOfOptions()
        WriteFile(Folder, "Music\Rock\Band\Album\05 Song.mp3", "song")
        WriteFile(Folder, "Music\Rock\Band\Album\Other.mp3", "other")
        WriteFile(Folder, "Music\Jazz\Solo.mp3", "solo")
        Dim Mix = WriteFile(Folder, "Mix.m3u", "Music\Rock\Band\Album\05 Song.mp3" & vbCrLf & "Music\Rock\Band\Album\Other.mp3" & vbCrLf)
        Dim Jazz = WriteFile(Folder, "Jazz.m3u", "Music\Jazz\Solo.mp3")
        ' Indexed by AddPath: 1 puts songs under the playlist's name, 3 under their own folder and
        ' 4 under their last two folders; 5 and 6 differ between the deep Mix songs and the
        ' shallow Jazz song.
        Dim Layouts = {"", "Mix/", "Music/Rock/Band/Album/", "Album/", "Band/Album/", "Rock/Band/Album/", "Band/Album/"}
        Dim SoloLayouts = {"", "Jazz/", "Music/Jazz/001-", "Jazz/", "Music/Jazz/", "Jazz/", "Jazz/"}

        Using Main = StartMain(Target, Mix, Jazz)
            For AddPath = 0 To 6
                Opt.AddPath = AddPath
                ' Numbering is on only for layout 2, where a song's place in its playlist replaces
                ' its leading number: 05 Song becomes 001 Song, while Other and Solo, with no
                ' number, get 002- and 001- in front.
                Opt.PrefixWithNumber = (AddPath = 2)
                Opt.AskDelFile = False
                ' No message box may appear, and only the current layout's files may remain, so
                ' the previous layout's copies are deleted without asking as AskDelFile is off.
                Assert.Empty(Sync(Main))
                Dim Song = Layouts(AddPath) + If(AddPath = 2, "001 Song.mp3", "05 Song.mp3")
                Dim Other = Layouts(AddPath) + If(AddPath = 2, "002-Other.mp3", "Other.mp3")
                Assert.Equal({Song, Other, SoloLayouts(AddPath) + "Solo.mp3"}.OrderBy(Function(F) F, StringComparer.Ordinal), TargetFiles())
                ' Checks the content of the first song as well as its name.
                Assert.Equal("song", File.ReadAllText(Path.Combine(Target, Song)))
            Next
        End Using
    End Sub

    <Fact>
    Sub SecondSyncIsAlreadyDoneUntilASourceIsNewer()
        Dim Song = WriteFile(Folder, "Song.mp3", "old")
        ' Setting the time two days back, and later one day back, makes the rewritten source newer
        ' than the first while both stay in the past.
        File.SetLastWriteTime(Song, Date.Now.AddDays(-2))
        Using Main = StartMain(Target, WriteFile(Folder, "Mix.m3u", "Song.mp3"))
            Opt.AddPath = 0
            Opt.PrefixWithNumber = False
            Sync(Main)
            ' The second sync finds the copy up to date and copies nothing.
            Sync(Main)
            Assert.Equal("Synchronization with specified target was already done.", Main.LabelStatus.Text)

            ' New content with a newer time makes the next sync copy the song again.
            File.WriteAllText(Song, "new")
            File.SetLastWriteTime(Song, Date.Now.AddDays(-1))
            Sync(Main)
            Assert.Equal("Synchronization completed (1 file(s) copied)", Main.LabelStatus.Text)
            Assert.Equal("new", File.ReadAllText(Path.Combine(Target, "Song.mp3")))
        End Using
    End Sub

    <Fact>
    Sub TargetFilesThatNoPlaylistNamesAreDeletedAsOptionsSay()
        WriteFile(Folder, "Song.mp3", "song")
        Dim Extra = {WriteFile(Target, "Extra.mp3", "x"), WriteFile(Target, "Old\Album\Gone.mp3", "x")}
        Dim Listed As New List(Of String)
        Using Main = StartMain(Target, WriteFile(Folder, "Mix.m3u", "Song.mp3"))
            Opt.AddPath = 0
            Opt.PrefixWithNumber = False
            Opt.AskDelFile = True
            ' The delete dialog lists both extra files, including the one in a nested folder, and
            ' Cancel leaves them on the target.
            Sync(Main, Sub(Dialog)
                           Listed.AddRange(CType(Dialog, FormDelFile).ListBoxDelFile.Items.Cast(Of String))
                           CType(Dialog, FormDelFile).ButtonCancel.PerformClick()
                       End Sub)
            Assert.Equal(2, Listed.Count)
            Assert.All(Extra, Sub(F) Assert.True(File.Exists(F)))

            ' Confirming deletes both files and also removes the Old folder tree that they leave
            ' empty.
            Sync(Main, Sub(Dialog) CType(Dialog, FormDelFile).ButtonOk.PerformClick())
            Assert.Equal("Synchronization completed (2 file(s) deleted)", Main.LabelStatus.Text)
            Assert.Equal({"Song.mp3"}, TargetFiles())
            Assert.False(Directory.Exists(Path.Combine(Target, "Old")))

            Opt.AskDelFile = False
            ' With AskDelFile off, a re-created extra file is deleted without any dialog.
            File.WriteAllText(Extra(0), "x")
            Sync(Main)
            Assert.Equal({"Song.mp3"}, TargetFiles())
        End Using
    End Sub

    <Fact>
    Sub MissingSongIsListedAndNotCopied()
        Dim Missing As New List(Of String)
        WriteFile(Folder, "Song.mp3", "song")
        Using Main = StartMain(Target, WriteFile(Folder, "Mix.m3u", "Song.mp3" & vbLf & "Gone.mp3" & vbLf))
            Opt.AddPath = 0
            ' The playlist gets an empty line while the window is open; Sync skips it.
            WriteFile(Folder, "Mix.m3u", "Song.mp3" & vbLf & vbLf & "Gone.mp3" & vbLf)
            ' The missing-file dialog lists the missing song with its folder; only its name is
            ' compared below.
            Sync(Main, Sub(Dialog)
                           Missing.AddRange(CType(Dialog, FormMissingFile).ListBoxMissingFile.Items.Cast(Of String))
                           CType(Dialog, FormMissingFile).ButtonOk.PerformClick()
                       End Sub)
            Assert.Equal("Some file(s) specified in the playlist does not exist.", Main.LabelStatus.Text)
        End Using
        Assert.Equal({"Gone.mp3"}, Missing.Select(AddressOf GetFileName))
        Assert.Equal({"Song.mp3"}, TargetFiles())
    End Sub

    <Fact>
    Sub FailedCopyIsReportedAndNotCountedAsCopied()
        WriteFile(Folder, "Song.mp3", "song")
        ' A folder with the song's name on the target makes the copy fail.
        Directory.CreateDirectory(Path.Combine(Target, "Song.mp3"))
        Using Main = StartMain(Target, WriteFile(Folder, "Mix.m3u", "Song.mp3"))
            Opt.AddPath = 0
            Opt.PrefixWithNumber = False
            ' The message starts with the handler's name, followed by the source and target paths
            ' joined with backslashes.
            Assert.Equal({"ButtonSync_Click() The file " + Folder + "\Song.mp3 could not be copied to " + Target + "\Song.mp3."}, Sync(Main))
            ' A failed copy doesn't end in the completed status.
            Assert.DoesNotContain("completed", Main.LabelStatus.Text)
        End Using
    End Sub

    <Fact>
    Sub EmptyTargetIsRefused()
        Using Main = StartMain("", WriteFile(Folder, "Mix.m3u", "Song.mp3"))
            ' Only this message is shown, so the sync stops at the target check even though
            ' Song.mp3 doesn't exist.
            Assert.Equal({"You must provide a target directory."}, Sync(Main))
        End Using
    End Sub

    <Fact>
    Sub CancelStopsTheCopyAndLeavesNoPartialFile()
        Dim Song = WriteFile(Folder, "Song.mp3", "")
        ' 200 MB of zeros keeps the copy running long enough for the timer to see the Adding
        ' status and press Cancel.
        File.WriteAllBytes(Song, New Byte(200 * 1024 * 1024 - 1) {})
        Dim Copying As String = Nothing
        Using Main = StartMain(Target, WriteFile(Folder, "Mix.m3u", "Song.mp3"))
            Opt.AddPath = 0
            Using Clicker As New Timer With {.Interval = 10}
                AddHandler Clicker.Tick, Sub()
                                             ' Fires every 10 ms during the sync; once the status
                                             ' shows a copy in progress it records that status and
                                             ' clicks Cancel.
                                             If Main.LabelStatus.Text.StartsWith("Adding: ") Then
                                                 Copying = Main.LabelStatus.Text
                                                 Main.ButtonCancel.PerformClick()
                                             End If
                                         End Sub
                Clicker.Start()
                Sync(Main)
            End Using
            Assert.Equal("Adding: " + Target + "\Song.mp3", Copying)
            Assert.Equal("Synchronization cancelled", Main.LabelStatus.Text)
            ' After cancelling, Sync is shown again and Cancel is hidden but left enabled for the
            ' next run.
            Assert.True(Main.ButtonSync.Visible And Main.ButtonCancel.Enabled And Not Main.ButtonCancel.Visible)
        End Using
        ' Cancelling removed the partly copied file, so the target is empty.
        Assert.Empty(TargetFiles())
    End Sub

    <Fact>
    Sub SyncIsRefusedWhenTheDriveHasNotEnoughSpace()
        Dim Drive = Path.Combine(Folder, "E:")
        Dim Messages As List(Of String)
        Directory.CreateDirectory(Drive)
        Using Song As New FileStream(WriteFile(Folder, "Song.mp3", ""), FileMode.Open)
            ' SetLength makes the song 10 TiB long without writing its bytes, more than the target
            ' can hold.
            Song.SetLength(10L * 1024 * 1024 * 1024 * 1024)
        End Using
        Using Main = StartMain(Drive, WriteFile(Folder, "Mix.m3u", "Song.mp3"))
            Opt.AddPath = 0
            ' Without the check the copy would start and fill the disk: cancel it at once.
            Using Guard As New Timer With {.Interval = 10}
                AddHandler Guard.Tick, Sub() If Main.LabelStatus.Text.StartsWith("Adding: ") Then Main.ButtonCancel.PerformClick()
                Guard.Start()
                Messages = Sync(Main)
            End Using
            Assert.Single(Messages)
            ' The single message ends with the space error and the target drive.
            Assert.EndsWith("There is not enough space on the specified drive " + Drive, Messages(0))
            Assert.True(Main.ButtonSync.Visible And Not Main.ButtonCancel.Visible)
        End Using
        ' Nothing was created under the target drive folder.
        Assert.Empty(Directory.GetFileSystemEntries(Drive))
    End Sub
End Class

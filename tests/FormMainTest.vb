''' <summary>
''' Tests of the main window's playlist list, target folder and options, each started through
''' StartMain on freshly saved settings. Modal dialogs opened by a click are answered from a
''' DialogAnswer timer: message boxes are closed and their texts kept, while file, folder and option
''' dialogs are filled in and confirmed by the test's callback. The song count and size shown are
''' checked against the songs that the listed playlists name. The last two tests check what one
''' session saves and what the next start restores, or its defaults when nothing was saved.
''' </summary>
Public Class FormMainTest
    <Fact>
    Sub StartShowsSavedTargetAndPlaylistsAndDropsMissingOne()
        Dim Folder = NewFolder()
        WriteFile(Folder, "Rock\01 One.mp3", "12345")
        ' A rooted path with backslashes, as a playlist line may hold it, next to the relative
        ' lines.
        Dim Rooted = WriteFile(Folder, "Rock\02 Two.mp3", "123").Replace("/", "\")
        Dim Playlist = WriteFile(Folder, "Rock.m3u", "#EXTM3U" & vbCrLf & "Rock\01 One.mp3" & vbCrLf & vbCrLf & Rooted & vbCrLf & "Rock\03 Gone.mp3" & vbCrLf)
        Dim Gone = Path.Combine(Folder, "Gone.m3u")

        Using Answer As New DialogAnswer
            ' Gone.m3u is in the saved list but doesn't exist; loading drops it with a message, so
            ' only Playlist stays listed.
            Using Main = StartMain("/media/player", Gone, Playlist)
                Assert.Equal("/media/player", Main.TextBoxTargetDir.Text)
                Assert.Equal({Playlist}, Main.ListBoxM3UFile.Items.Cast(Of String))
                ' Of the five playlist lines only the two existing songs count: the header, the
                ' empty line and the missing third song don't.
                Assert.Equal("2", Main.LabelFile.Text)
                ' 5 + 3 = 8 bytes divided by 1024 * 1024 is about 0.0000076 MB, which this format
                ' shows as 0.00 MB.
                Assert.Equal(Format(8 / (1024 * 1024), "###,###,##0.00") + " MB", Main.LabelSize.Text)
            End Using
            Assert.Equal({"The file " + Gone + " was not found and it will be removed from the list."}, Answer.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Two playlists of one song each (5 and 3 bytes), in a new folder.
    ''' </summary>
    Private Function TwoPlaylists() As String()
        Dim Folder = NewFolder()
        WriteFile(Folder, "One.mp3", "12345")
        WriteFile(Folder, "Two.mp3", "123")
        TwoPlaylists = {WriteFile(Folder, "One.m3u", "One.mp3"), WriteFile(Folder, "Two.m3u", "Two.mp3")}
    End Function

    Private Function Listed(ByVal Main As FormMain) As String()
        Listed = Main.ListBoxM3UFile.Items.Cast(Of String).ToArray()
    End Function

    Private Function Find(Of T As Control)(ByVal Parent As Control) As IEnumerable(Of T)
        ' Takes the direct children of the wanted type first, then recurses into every child, so
        ' controls inside nested containers are found too.
        Find = Parent.Controls.OfType(Of T).Concat(Parent.Controls.Cast(Of Control).SelectMany(AddressOf Find(Of T)))
    End Function

    <Fact>
    Sub AddTakesEachChosenPlaylistOnce()
        Dim Playlists = TwoPlaylists()
        Using Main = StartMain("", Playlists(0))
            Using Answer As New DialogAnswer(Sub(Dialog)
                                                 ' Types both paths, each in quotes, into the
                                                 ' dialog's editable file name box and clicks its
                                                 ' Open button, so both are chosen at once.
                                                 Find(Of ComboBox)(Dialog).First(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown).Text = """" + String.Join(""" """, Playlists) + """"
                                                 Find(Of Button)(Dialog).First(Function(B) B.Text.Contains("Open")).PerformClick()
                                             End Sub)
                Main.ButtonAddM3UFile.PerformClick()
                ' The first playlist was already listed, so it is reported and skipped; only the
                ' second is added, giving 2 songs and 8 bytes.
                Assert.Equal({"The file " + Playlists(0) + " was already in the list."}, Answer.Messages)
            End Using
            Assert.Equal(Playlists, Listed(Main))
            Assert.Equal("2", Main.LabelFile.Text)
            Assert.Equal(Format(8 / (1024 * 1024), "###,###,##0.00") + " MB", Main.LabelSize.Text)
        End Using
    End Sub

    <Fact>
    Sub RemoveTakesTheSelectedPlaylistsAndTurnsOffWhenEmpty()
        Dim Playlists = TwoPlaylists()
        Using Main = StartMain("", Playlists)
            ' The button stays enabled while any playlist remains and is disabled once the list is
            ' empty.
            Main.ListBoxM3UFile.SetSelected(0, True)
            Main.ButtonRemoveM3UFile.PerformClick()
            Assert.Equal({Playlists(1)}, Listed(Main))
            Assert.Equal("1", Main.LabelFile.Text)
            Assert.True(Main.ButtonRemoveM3UFile.Enabled)

            Main.ListBoxM3UFile.SetSelected(0, True)
            Main.ButtonRemoveM3UFile.PerformClick()
            Assert.Empty(Listed(Main))
            Assert.False(Main.ButtonRemoveM3UFile.Enabled)
        End Using
    End Sub

    <Fact>
    Sub DropTakesOnlyNewPlaylists()
        Dim Playlists = TwoPlaylists()
        ' The upper-case .M3U extension checks that the drop accepts the extension in any case.
        Dim Upper = Path.ChangeExtension(Playlists(1), "M3U")
        File.Move(Playlists(1), Upper)
        Using Main = StartMain("", Playlists(0))
            Dim Drop = Function(Files As String(), Handler As String)
                           Dim Args As New DragEventArgs(New DataObject(DataFormats.FileDrop, Files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
                           ' OnDragEnter and OnDragDrop are protected, so reflection calls them
                           ' with a file-drop DataObject; the returned Effect is what the handler
                           ' set.
                           GetType(ListBox).GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.ListBoxM3UFile, {Args})
                           Return Args.Effect
                       End Function
            Dim Song = Path.Combine(Path.GetDirectoryName(Upper), "One.mp3")
            ' A drag of only a song is refused, while one that holds any playlist is accepted as a
            ' copy.
            Assert.Equal(DragDropEffects.None, Drop({Song}, "OnDragEnter"))
            Assert.Equal(DragDropEffects.Copy, Drop({Song, Upper}, "OnDragEnter"))
            Using Answer As New DialogAnswer
                ' Of the dropped files the song is ignored, the new playlist added and the already
                ' listed one reported.
                Drop({Song, Upper, Playlists(0)}, "OnDragDrop")
                Assert.Equal({"The file " + Playlists(0) + " was already in the list."}, Answer.Messages)
            End Using
            Assert.Equal({Playlists(0), Upper}, Listed(Main))
        End Using
    End Sub

    <Fact>
    Sub BrowsePutsTheChosenFolderIntoTarget()
        ' The dialog opens on the desktop, and chooses only folders under it.
        Dim Folder = Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), Path.GetRandomFileName())).FullName
        Using Main = StartMain("", New String() {})
            Using Answer As New DialogAnswer(Sub(Dialog)
                                                 Dim Tree = Find(Of TreeView)(Dialog).First()
                                                 ' SelectedPath is set on the dialog's tree through
                                                 ' reflection before OK confirms the choice.
                                                 Tree.GetType().GetProperty("SelectedPath").SetValue(Tree, Folder)
                                                 Find(Of Button)(Dialog).First(Function(B) B.Text = "OK").PerformClick()
                                             End Sub)
                Main.ButtonBrowseTargetDir.PerformClick()
            End Using
            Assert.Equal(Folder, Main.TextBoxTargetDir.Text)
        End Using
    End Sub

    <Fact>
    Sub OptionsKeepTheChoicesOnOkOnly()
        Dim Shown As New List(Of Object)
        Using Main = StartMain("", New String() {})
            ' Set before the dialog opens, so the test can see that it shows these and not the
            ' values it writes into the controls.
            Opt.AddPath = 4
            Opt.PrefixWithNumber = True
            Opt.AskDelFile = False
            For Each Keep In {False, True}
                Using Answer As New DialogAnswer(Sub(Dialog)
                                                     Dim Options = CType(Dialog, FormOption)
                                                     ' Records what the dialog shows on opening, then
                                                     ' changes every control before pressing OK or
                                                     ' Cancel.
                                                     Shown.AddRange({Options.ComboBoxAddPath.SelectedIndex, Options.CheckBoxPrefixWithNumber.Checked, Options.CheckBoxAskDelFile.Checked})
                                                     Options.ComboBoxAddPath.SelectedIndex = 6
                                                     Options.CheckBoxPrefixWithNumber.Checked = False
                                                     Options.CheckBoxAskDelFile.Checked = True
                                                     If Keep Then Options.ButtonOk.PerformClick() Else Options.ButtonCancel.PerformClick()
                                                 End Sub)
                    Main.ButtonOption.PerformClick()
                End Using
            Next
        End Using
        ' Both openings show 4, True, False: Cancel left Opt unchanged, and only the second run's
        ' OK stored 6, False, True.
        Assert.Equal({4, True, False, 4, True, False}, Shown)
        Assert.Equal({6, False, True}, {Opt.AddPath, Opt.PrefixWithNumber, Opt.AskDelFile})
    End Sub

    <Fact>
    Sub ClosingSavesWhatTheNextStartRestores()
        Dim Playlists = TwoPlaylists()
        Using Main = StartMain("/media/old", Playlists(0))
            Main.TextBoxTargetDir.Text = "/media/new"
            Main.ListBoxM3UFile.SetSelected(0, True)
            Main.ButtonRemoveM3UFile.PerformClick()
            Opt.AddPath = 3
            Opt.PrefixWithNumber = True
            Opt.AskDelFile = False
            ' Closing the window saves the new target, the emptied list and the options for the
            ' next start.
            Main.Close()
        End Using
        ' Opt is reset so the values seen next can only come from the saved settings.
        Opt = New tOption
        Using Main As New FormMain
            Main.Show()
            Assert.Equal("/media/new", Main.TextBoxTargetDir.Text)
            Assert.Empty(Listed(Main))
            Assert.False(Main.ButtonRemoveM3UFile.Enabled)
            Assert.Equal({3, True, False}, {Opt.AddPath, Opt.PrefixWithNumber, Opt.AskDelFile})
        End Using
    End Sub

    <Fact>
    Sub FirstStartHasNoTargetNoPlaylistAndAsksBeforeDeleting()
        ' Saving one value first makes sure the settings exist, so DeleteSetting has something to
        ' delete.
        SaveSetting("M3USync", "Option", "Target", "/media/player")
        DeleteSetting("M3USync")
        Opt = New tOption
        Using Main As New FormMain
            Main.Show()
            Assert.Equal("", Main.TextBoxTargetDir.Text)
            Assert.Empty(Listed(Main))
            ' With no saved settings the defaults apply: an empty target, no playlists and
            ' AskDelFile on.
            Assert.True(Opt.AskDelFile)
        End Using
    End Sub
End Class

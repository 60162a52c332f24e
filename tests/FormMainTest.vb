Public Class FormMainTest
    <Fact>
    Sub StartShowsSavedTargetAndPlaylistsAndDropsMissingOne()
        Dim Folder = NewFolder()
        WriteFile(Folder, "Rock\01 One.mp3", "12345")
        WriteFile(Folder, "Rock\02 Two.mp3", "123")
        Dim Playlist = WriteFile(Folder, "Rock.m3u", "#EXTM3U" & vbCrLf & "Rock\01 One.mp3" & vbCrLf & "Rock\02 Two.mp3" & vbCrLf & "Rock\03 Gone.mp3" & vbCrLf)
        Dim Gone = Path.Combine(Folder, "Gone.m3u")

        Using Answer As New DialogAnswer
            Using Main = StartMain("/media/player", Playlist, Gone)
                Assert.Equal("/media/player", Main.TextBoxTargetDir.Text)
                Assert.Equal({Playlist}, Main.ListBoxM3UFile.Items.Cast(Of String))
                Assert.Equal("2", Main.LabelFile.Text)
                Assert.Equal(Format(8 / (1024 * 1024), "###,###,##0.00") + " MB", Main.LabelSize.Text)
            End Using
            Assert.Equal({"The file " + Gone + " was not found and it will be removed from the list."}, Answer.Messages)
        End Using
    End Sub
End Class

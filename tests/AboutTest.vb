''' <summary>
''' Tests the About box opened from the main window: its labels, its System Info button and its
''' company link. The last two tests point REGISTRY_ROOT or BROWSER at shell scripts in a new
''' folder. Each script writes what it was started with to a file that the test polls for, so the
''' test sees which program or address the About box used.
''' </summary>
Public Class AboutTest
    Private Function OpenAbout(ByVal Main As FormMain) As FormAbout
        Main.ButtonAbout.PerformClick()
        ' DoEvents lets the click open the About form before Single fetches it; Single fails
        ' unless exactly one About form is open.
        Application.DoEvents()
        OpenAbout = Application.OpenForms.OfType(Of FormAbout).Single()
    End Function

    <Fact>
    Sub AboutShowsTheAssemblyFacts()
        Using Main = StartMain("", New String() {}), About = OpenAbout(Main)
            Assert.Equal({"About M3USync", "M3USync", "Version 1.0.0.0", "Copyright © BravoTor 2026", "BravoTor"}, {About.Text, About.LabelProductName.Text, About.LabelVersion.Text, About.LabelCopyright.Text, About.LabelCompanyName.Text})
            Assert.StartsWith("Copies the songs named by M3U playlists", About.TextBoxDescription.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Clicks System Info... and returns the messages it showed and the path of the program that
    ''' it started, if any.
    ''' </summary>
    Private Function SystemInfo(ByVal About As FormAbout, ByVal Started As String) As String()
        Using Answer As New DialogAnswer
            About.SysInfoButton.PerformClick()
            Dim Wait = Stopwatch.StartNew()
            ' Pumps messages, so the timer and the button's work can run, until a message box has
            ' been answered or the script has written its file, for at most five seconds.
            Do While Answer.Messages.Count = 0 AndAlso Not File.Exists(Started) AndAlso Wait.ElapsedMilliseconds < 5000
                Application.DoEvents()
            Loop
            ' Deleting the file makes the next call wait for a new one instead of finding this
            ' one.
            SystemInfo = Answer.Messages.Concat(If(File.Exists(Started), {File.ReadAllText(Started).Trim()}, {})).ToArray()
            File.Delete(Started)
        End Using
    End Function

    <Fact>
    Sub SystemInfoStartsTheProgramThatTheRegistryNames()
        Dim Root = NewFolder()
        Dim Started = Path.Combine(Root, "started")
        ' $0 is the script's own path; writing to a .part file and then renaming it keeps the test
        ' from reading a half-written file.
        Dim Program = WriteFile(Root, "Tools\MSINFO32.EXE", "#!/bin/sh" & vbLf & "echo $0 > " & Started & ".part && mv " & Started & ".part " & Started & vbLf)
        Dim Other = WriteFile(Root, "Other\msinfo", File.ReadAllText(Program))
        Process.Start("chmod", "+x """ + Program + """ """ + Other + """").WaitForExit()
        Environment.SetEnvironmentVariable("REGISTRY_ROOT", Root)
        Using Main = StartMain("", New String() {}), About = OpenAbout(Main)
            Assert.Equal({"System Information Is Unavailable At This Time"}, SystemInfo(About, Started))
            ' With this folder value the About box starts MSINFO32.EXE from that folder.
            WriteFile(Root, "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Shared Tools Location\MSINFO", Path.GetDirectoryName(Program))
            Assert.Equal({Program}, SystemInfo(About, Started))
            ' A value longer than GetKeyValue's buffer can't be read, so the folder is used.
            WriteFile(Root, "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Shared Tools\MSINFO\PATH", New String("x"c, 1024))
            Assert.Equal({Program}, SystemInfo(About, Started))
            WriteFile(Root, "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Shared Tools\MSINFO\PATH", Other)
            Assert.Equal({Other}, SystemInfo(About, Started))
        End Using
    End Sub

    <Fact>
    Sub CompanyLinkOpensTheBrowserWithTheAddress()
        Dim Root = NewFolder()
        Dim Opened = Path.Combine(Root, "opened")
        Dim Browser = WriteFile(Root, "browser", "#!/bin/sh" & vbLf & "echo $1 > " & Opened & ".part && mv " & Opened & ".part " & Opened & vbLf)
        Process.Start("chmod", "+x """ + Browser + """").WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", Browser)
        Using Main = StartMain("", New String() {}), About = OpenAbout(Main)
            ' OnLinkClicked is protected, so reflection calls it with the label's first link.
            Dim OnLinkClicked = GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            OnLinkClicked.Invoke(About.LinkLabelCompanyHome, {New LinkLabelLinkClickedEventArgs(About.LinkLabelCompanyHome.Links(0))})
            Dim Wait = Stopwatch.StartNew()
            Do While Not File.Exists(Opened) AndAlso Wait.ElapsedMilliseconds < 5000
                Application.DoEvents()
            Loop
            Assert.Equal("http://bravotor.example", File.ReadAllText(Opened).Trim())
            ' Opening the browser leaves the About box open.
            Assert.True(About.Visible)
        End Using
    End Sub
End Class

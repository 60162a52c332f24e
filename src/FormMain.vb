Imports System.IO
Imports System.Text
''' <summary>
''' Main window: holds the playlist list and target folder, keeps them in Opt between sessions, and
''' runs the synchronization.
''' </summary>
Public Class FormMain

    ' *** Public structur, class, enumeration declaration ***
    Private Structure tFileName
        ''' <summary>
        ''' One playlist entry: SrcName is the full source path, DstName the name inside its target
        ''' folder; CopyFile starts True and turns False when a same-named file already exists or
        ''' the source is missing; ReplaceFile marks an existing copy older than its source.
        ''' </summary>
        Dim SrcName As String
        Dim DstName As String
        Dim CopyFile As Boolean
        Dim ReplaceFile As Boolean
    End Structure
    ''' <summary>
    ''' All entries bound for one target folder; DirName ends with "\" and NbFile counts the used
    ''' FileName slots.
    ''' </summary>
    Private Structure tSrcDirList
        Dim DirName As String
        Dim NbFile As UInteger
        Dim FileName() As tFileName
    End Structure
    ''' <summary>
    ''' One folder found under the target, with the names of the files it holds; DirName ends with
    ''' "\".
    ''' </summary>
    Private Structure tDstDirList
        Dim DirName As String
        Dim NbFile As UInteger
        Dim FileName() As String
    End Structure
    ''' <summary>
    ''' Matches the CopyFileEx progress routine; the handle and lpData arguments are not used by
    ''' CopyProgress.
    ''' </summary>
    Private Delegate Function CopyProgressRoutine(ByVal totalFileSize As Long, ByVal totalBytesTransferred As Long, ByVal streamSize As Long, ByVal streamBytesTransferred As Long, ByVal dwStreamNumber As Integer, ByVal dwCallbackReason As Integer, ByVal hSourceFile As Integer, ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer

    ' *** API CopyProgressRoutine declaration ***
    Private Declare Auto Function CopyFileEx Lib "kernel32.dll" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal lpProgressRoutine As CopyProgressRoutine, ByVal lpData As Integer, ByRef Cancel As Integer, ByVal dwCopyFlags As Integer) As Integer

    ' *** Private variable declaration ***
    Private FileSize As Long
    ''' <summary>
    ''' 0 lets CopyFileEx continue; -1 asks it to stop. Set by Cancel and on closing, reset at each
    ''' sync start.
    ''' </summary>
    Private CancelCopy As Integer

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ListInd As Integer

        ' Opt must be loaded before the target and playlist list are read from it below.
        Call LoadOption()
        Text = My.Application.Info.Title

        ProgressBarTotal.Visible = False
        ProgressBarFile.Visible = False
        ButtonCancel.Visible = False

        TextBoxTargetDir.Text = Opt.Target

        ' Add all m3u file name into the listbox
        For ListInd = 0 To Opt.M3UListSize - 1
            ListBoxM3UFile.Items.Add(Opt.M3UList(ListInd))
        Next
        If Opt.M3UListSize > 0 Then
            ButtonRemoveM3UFile.Enabled = True
        Else
            ButtonRemoveM3UFile.Enabled = False
        End If

        Call RefreshFileStat()
    End Sub

    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ListInd As Integer

        ' Need to do that to force the end of copy modul...
        ' otherwise an error will rise if you close the app. when the copy is in progress
        CancelCopy = -1

        ' This is needed to handle correctly the Cancel copy...
        Application.DoEvents()

        Opt.Target = TextBoxTargetDir.Text
        Opt.M3UListSize = ListBoxM3UFile.Items.Count
        ' With an empty list only M3UListSize is set to 0 and M3UList keeps its old contents, so
        ' readers go by the size.
        If Opt.M3UListSize > 0 Then
            ReDim Opt.M3UList(Opt.M3UListSize - 1)
            For ListInd = 0 To Opt.M3UListSize - 1
                Opt.M3UList(ListInd) = ListBoxM3UFile.Items.Item(ListInd)
            Next
        End If
        Call SaveOption()
    End Sub

    Private Sub ButtonAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbout.Click
        FormAbout.Show()
    End Sub

    Private Sub ButtonAddM3UFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddM3UFile.Click
        Dim ListInd As Integer
        Dim FileInd As Short
        Dim dlgOpen As New OpenFileDialog
        Dim TempFileName As String

        On Error Resume Next

        dlgOpen.ShowReadOnly = False
        dlgOpen.Title = "Open M3U Playlist File"
        dlgOpen.Filter = "M3U Playlist Files (*.m3u)|*.m3u|All Files (*.*)|*.*"
        dlgOpen.FileName = ""
        dlgOpen.Multiselect = True

        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For FileInd = 0 To UBound(dlgOpen.FileNames)
                TempFileName = dlgOpen.FileNames(FileInd)
                ' Dir returns an empty string for a path that does not exist, so a zero length
                ' skips the file.
                If Len(Dir(TempFileName)) > 0 Then
                    For ListInd = 0 To ListBoxM3UFile.Items.Count - 1
                        If TempFileName = ListBoxM3UFile.Items.Item(ListInd) Then
                            Exit For
                        End If
                    Next
                    ' ListInd reaches Items.Count only when the loop ran out without Exit For,
                    ' i.e. no exact, case-sensitive match was found.
                    If ListInd = ListBoxM3UFile.Items.Count Then
                        ListBoxM3UFile.Items.Add(TempFileName)
                    Else
                        MsgBox("The file " + TempFileName + " was already in the list.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "Error - " + Me.Text)
                    End If
                End If
            Next
        End If
        Call RefreshFileStat()
        ButtonRemoveM3UFile.Enabled = True
    End Sub
    Private Sub ButtonRemoveM3UFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveM3UFile.Click
        Dim FileInd As Integer

        ' Going from the last selected item down keeps the remaining indexes valid as each removal
        ' shrinks SelectedItems.
        For FileInd = ListBoxM3UFile.SelectedItems.Count To 1 Step -1
            ListBoxM3UFile.Items.Remove(ListBoxM3UFile.SelectedItems.Item(FileInd - 1))
        Next

        Call RefreshFileStat()

        If ListBoxM3UFile.Items.Count = 0 Then ButtonRemoveM3UFile.Enabled = False
    End Sub

    Private Sub ListBoxM3UFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBoxM3UFile.DragEnter
        Dim FileName() As String
        Dim FileInd As Integer

        ' The drop is allowed if at least one dragged file has the m3u extension; the others are
        ' ignored on drop.
        e.Effect = DragDropEffects.None
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            FileName = e.Data.GetData(DataFormats.FileDrop)
            For FileInd = 0 To UBound(FileName)
                If LCase(GetFileExt(FileName(FileInd))) = "m3u" Then    ' *** We will accept M3U file only ***
                    e.Effect = DragDropEffects.Copy

                    ' *** Mandatory to update the control display property ***
                    ListBoxM3UFile.BorderStyle = BorderStyle.FixedSingle

                    Exit For
                End If
            Next
        End If
    End Sub
    Private Sub ListBoxM3UFile_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxM3UFile.DragLeave
        ' *** Mandatory to update the control display property ***
        ListBoxM3UFile.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub ListBoxM3UFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBoxM3UFile.DragDrop
        Dim FileName() As String
        Dim FileInd As Integer
        Dim ListInd As Integer

        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            FileName = e.Data.GetData(DataFormats.FileDrop)
            For FileInd = 0 To UBound(FileName)
                If LCase(GetFileExt(FileName(FileInd))) = "m3u" Then    ' *** We will accept M3U file only ***
                    For ListInd = 0 To ListBoxM3UFile.Items.Count - 1
                        If FileName(FileInd) = ListBoxM3UFile.Items.Item(ListInd) Then
                            Exit For
                        End If
                    Next
                    If ListInd = ListBoxM3UFile.Items.Count Then
                        ListBoxM3UFile.Items.Add(FileName(FileInd))
                    Else
                        MsgBox("The file " + FileName(FileInd) + " was already in the list.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "Error - " + Me.Text)
                    End If
                End If
            Next
        End If

        ' *** Mandatory to update the control display property ***
        ListBoxM3UFile.BorderStyle = BorderStyle.Fixed3D
    End Sub
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' The disabled state of this button is the cancel flag that ButtonSync_Click polls between
        ' steps; CancelCopy stops a copy already under way.
        ButtonCancel.Enabled = False
        LabelStatus.Text = "Waiting for end of file copy..."
        CancelCopy = -1
    End Sub
    ''' <summary>
    ''' Runs the whole sync in phases: read the playlists into SrcDirList grouped by destination
    ''' folder, name the target files, list the target tree into DstDirList, queue unmatched target
    ''' files for deletion, delete them and empty folders, check free space, then copy new and newer
    ''' files and report missing ones. DoEvents between steps keeps the form responsive and lets a
    ''' Cancel click be seen.
    ''' </summary>
    Private Sub ButtonSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSync.Click
        Dim SrcDirList(0) As tSrcDirList
        Dim DstDirList(0) As tDstDirList
        Dim ProgressRoutine As New CopyProgressRoutine(AddressOf CopyProgress)
        Dim DirInd As Integer
        Dim FileInd As Integer
        Dim FileStat As UInteger
        Dim SrcDirInd As Integer
        Dim SrcFileInd As Integer
        Dim DstDir As String
        Dim DstDrive As String
        Dim MyText As String
        Dim MyByte() As Byte
        Dim MyPos As Integer
        Dim ListInd As Integer
        Dim M3UFile As String
        Dim MP3File As String
        Dim MP3DstDir As String
        Dim M3UDir As String
        Dim NbSrcFile As UInteger
        Dim NbDirInSrcDirList As Integer
        Dim NbFileInDstDirList As UInteger
        Dim TotalFileToDelete As UInteger
        Dim TotalFileToCopy As UInteger
        Dim TotalFreeSpaceNeeded As Long
        Dim DriveFreeSpace As Long
        Dim FileSrcName As String
        Dim FileDstName As String
        Dim FileToCopyInd As UInteger
        Dim SrcFileDate As DateTime
        Dim DstFileDate As DateTime

        ' Reset so a cancel from an earlier run does not stop the first copy of this one.
        CancelCopy = 0

        ' *** Get VB target directory ***
        DstDir = TextBoxTargetDir.Text
        If DstDir = "" Then
            MsgBox("You must provide a target directory.")
            Exit Sub
        End If

        ' *** Initialize IHM ***
        ButtonSync.Visible = False
        ButtonCancel.Visible = True
        ButtonAddM3UFile.Enabled = False
        ButtonRemoveM3UFile.Enabled = False
        TextBoxTargetDir.Enabled = False
        ButtonBrowseTargetDir.Enabled = False
        ButtonOption.Enabled = False
        ButtonAbout.Enabled = False

        On Error GoTo ButtonSync_ClickERR

        ' *** Add a backslash at the end of the path ***
        If Microsoft.VisualBasic.Right(DstDir, 1) <> "\" Then DstDir = DstDir + "\"

        ' *** Count the number of deleted file(s) ***
        TotalFileToDelete = 0

        ' *** Build the list of source file ***
        LabelStatus.Text = "Building the list of source files..."
        Application.DoEvents()
        ' *** Count the total of source file(s) ***
        '    Set to 0 and will be fill by the loop below
        NbSrcFile = 0
        NbDirInSrcDirList = 0   ' *** number of different destination directory in the source Dir List

        For ListInd = 0 To ListBoxM3UFile.Items.Count - 1

            ' *** Get M3U file in the listbox ***
            M3UFile = ListBoxM3UFile.Items.Item(ListInd)

            ' *** Get the directory of the M3U file ***
            M3UDir = GetFilePath(M3UFile) + "\"

            ' *** Read all the M3U file ***
            MyByte = My.Computer.FileSystem.ReadAllBytes(M3UFile)
            ' *** Translate the byte to character ***
            MyText = System.Text.Encoding.Default.GetString(MyByte)

            Do While MyText <> ""
                Application.DoEvents()
                If ButtonCancel.Enabled = False Then GoTo UserCancel

                ' *** Get the 1st line of the m3u file ***
                MyPos = InStr(MyText, vbCr)
                ' For CRLF lines the line ends at the CR, and the LF after it is skipped by the
                ' jump at the end of the loop; a lone LF is used when there is no CR.
                If MyPos = 0 Then MyPos = InStr(MyText, vbLf)
                ' *** Last line without line break ***
                If MyPos = 0 Then MyPos = Len(MyText) + 1

                ' *** Ignore comment line (line that starts with #) and empty line ***
                If Microsoft.VisualBasic.Left(MyText, 1) <> "#" And MyPos > 1 Then

                    ' *** Get only the 1st line ***
                    MP3File = Microsoft.VisualBasic.Left(MyText, MyPos - 1)

                    ' *** Get the new target path for the MP3 file ***
                    MP3DstDir = DstDir + GetAddedPath(MP3File, M3UFile)

                    ' *** Add M3U path if necessary ***
                    If Mid(MP3File, 1, 1) <> "\" And Mid(MP3File, 2, 1) <> ":" Then
                        ' MP3DstDir was built above from the entry as written, so for a relative
                        ' entry only its own sub-folders feed GetAddedPath; the playlist folder is
                        ' prepended only to the source path. An entry counts as absolute when it
                        ' starts with "\" or has ":" as its second character.
                        MP3File = M3UDir + MP3File
                    End If

                    ' *** Is the target path is already in the list ***
                    For DirInd = 0 To NbDirInSrcDirList - 1
                        ' Entries sharing a destination folder are grouped under one SrcDirList
                        ' item; a match grows that item's FileName array by one slot for the new
                        ' entry. When the loop ends without a match, DirInd equals
                        ' NbDirInSrcDirList and a new item is appended below.
                        If SrcDirList(DirInd).DirName = MP3DstDir Then
                            ' *** Add a new entry in the list ***
                            ReDim Preserve SrcDirList(DirInd).FileName(SrcDirList(DirInd).NbFile)
                            Exit For
                        End If
                    Next

                    ' *** Add a new target path if necessary ***
                    If DirInd = NbDirInSrcDirList Then
                        ' *** Add a new entry in the list ***
                        ReDim Preserve SrcDirList(NbDirInSrcDirList)
                        ' *** Initialize the fields ***
                        SrcDirList(NbDirInSrcDirList).DirName = MP3DstDir
                        ReDim SrcDirList(NbDirInSrcDirList).FileName(0)
                        SrcDirList(NbDirInSrcDirList).NbFile = 0
                        NbDirInSrcDirList = NbDirInSrcDirList + 1
                    End If

                    ' *** Add the source file path in the Source directory list
                    SrcDirList(DirInd).FileName(SrcDirList(DirInd).NbFile).SrcName = MP3File
                    ' *** By default add all file ***
                    SrcDirList(DirInd).FileName(SrcDirList(DirInd).NbFile).CopyFile = True
                    SrcDirList(DirInd).FileName(SrcDirList(DirInd).NbFile).ReplaceFile = False
                    SrcDirList(DirInd).NbFile = SrcDirList(DirInd).NbFile + 1

                    ' *** Increment the total of source file(s) ***
                    NbSrcFile = NbSrcFile + 1

                End If

                ' *** Jump to the next line ***
                MyPos = InStr(MyText, vbLf)
                If MyPos > 0 Then
                    MyText = Mid(MyText, MyPos + 1)
                Else
                    MyText = ""
                End If
            Loop
        Next

        ' *** Calculate the new filename for the target directory ***
        For DirInd = 0 To NbDirInSrcDirList - 1
            For FileInd = 0 To SrcDirList(DirInd).NbFile - 1
                ' The number is the entry's 1-based position within its own destination folder,
                ' while the padding width comes from NbSrcFile, the count over all playlists.
                SrcDirList(DirInd).FileName(FileInd).DstName = GetDstFile(SrcDirList(DirInd).FileName(FileInd).SrcName, FileInd + 1, NbSrcFile)
            Next
        Next

        ' *** Build the list of target file into the target directory ***
        LabelStatus.Text = "Building the list of existing target files..."
        Application.DoEvents()

        ' *** Initialize the directory list ***
        DirInd = 0
        ' Start with the target folder as the only queued folder.
        FileInd = 0
        NbFileInDstDirList = 0
        DstDirList(DirInd).DirName = DstDir

        ' *** Read file or directory name ***
        DstDir = DstDirList(FileInd).DirName
        MyText = Dir(DstDir, FileAttribute.Directory)

        ' *** Browse all the target directory ***
        Do While FileInd <= DirInd

            ' DstDirList works as a queue: FileInd is the folder being listed and DirInd the last
            ' folder queued. Dir() cannot list two folders at once, so sub-folders found here are
            ' queued and listed after the current one ends. Parents therefore always sit before
            ' their sub-folders in the array.
            Application.DoEvents()
            If ButtonCancel.Enabled = False Then GoTo UserCancel

            If MyText <> "" Then

                ' *** Is it actually a file or a directory ***
                If (GetAttr(DstDir + MyText) And FileAttribute.Directory) = FileAttribute.Directory Then

                    ' *** Increment the directory index ***
                    DirInd = DirInd + 1
                    ' *** Allocate a new space in the array ***
                    ReDim Preserve DstDirList(DirInd)
                    ' *** Add the full directory path + name as driectory name
                    DstDirList(DirInd).DirName = DstDir + MyText + "\"

                Else    ' *** We have found a file

                    ' *** Add a new space in the list ***
                    ReDim Preserve DstDirList(FileInd).FileName(DstDirList(FileInd).NbFile)
                    ' *** Add the file name in the list ***
                    DstDirList(FileInd).FileName(DstDirList(FileInd).NbFile) = MyText
                    ' *** Increment the index in the list ***
                    DstDirList(FileInd).NbFile = DstDirList(FileInd).NbFile + 1

                    NbFileInDstDirList = NbFileInDstDirList + 1

                End If

                ' *** Search the next file ***
                MyText = Dir()
            Else
                ' *** Go to the next directory in the list ***
                FileInd = FileInd + 1
                ' When the queue is exhausted FileInd passes DirInd and the loop ends.
                If FileInd <= DirInd Then

                    ' *** Get the directory name ***
                    DstDir = DstDirList(FileInd).DirName
                    ' *** Find the 1st file in the list ***
                    MyText = Dir(DstDir, FileAttribute.Directory)

                End If
            End If
        Loop

        ' *** Check the files to delete in the target directory ***
        LabelStatus.Text = "Checking the files to delete..."
        Application.DoEvents()
        FileToDelete = 0
        ReDim FileToDeleteList(0)
        For DirInd = 0 To UBound(DstDirList)
            ' *** Is there a file in the target directory ***
            If DstDirList(DirInd).NbFile > 0 Then

                ' *** Is the target directory is still in the destination list ***
                For SrcDirInd = 0 To UBound(SrcDirList)
                    ' Folders are matched by full path text; both lists end each path with "\",
                    ' which lets the strings compare equal.
                    If DstDirList(DirInd).DirName = SrcDirList(SrcDirInd).DirName Then
                        Exit For
                    End If
                Next

                ' *** yes, the directory is not in the destination list
                '     All the file must be deleted
                If SrcDirInd = UBound(SrcDirList) + 1 Then
                    ' *** Add the file in the list ***
                    For MyPos = 0 To DstDirList(DirInd).NbFile - 1
                        ' A target folder that no source entry maps to has every one of its files
                        ' queued for deletion.
                        ReDim Preserve FileToDeleteList(FileToDelete)
                        FileToDeleteList(FileToDelete) = DstDirList(DirInd).DirName + DstDirList(DirInd).FileName(MyPos)
                        FileToDelete = FileToDelete + 1
                    Next
                Else
                    ' *** yes, the directory is in the destination list
                    '     Don't copy if it does not needed (same file name in target dir must for the src dir)
                    For MyPos = 0 To DstDirList(DirInd).NbFile - 1
                        FileDstName = DstDirList(DirInd).FileName(MyPos)
                        For SrcFileInd = 0 To SrcDirList(SrcDirInd).NbFile - 1
                            ' A target file is kept only when its name equals a computed DstName
                            ' in the matching folder, compared as exact, case-sensitive strings;
                            ' that match also marks the source as already present. With numbering
                            ' on, reordering a playlist changes the names, so the old files are
                            ' deleted and the songs copied again.
                            If FileDstName = SrcDirList(SrcDirInd).FileName(SrcFileInd).DstName Then
                                SrcDirList(SrcDirInd).FileName(SrcFileInd).CopyFile = False
                                Exit For
                            End If
                        Next

                        ' *** Check is the file was not found in the target dir ***
                        If SrcFileInd = SrcDirList(SrcDirInd).NbFile Then
                            ReDim Preserve FileToDeleteList(FileToDelete)
                            FileToDeleteList(FileToDelete) = DstDirList(DirInd).DirName + DstDirList(DirInd).FileName(MyPos)
                            FileToDelete = FileToDelete + 1
                        End If
                    Next
                End If
            End If
        Next

        ' *** Check if existing file(s) in the target directory is/are not in the playlist
        '     Delete all file(s) and directory(ies) that is/aren't needed
        If FileToDelete > 0 Then
            ' FileToDelete is tested again after this dialog; deletion and the folder clean-up run
            ' only if it is still above zero.
            If Opt.AskDelFile = True Then FormDelFile.ShowDialog()

            ' *** Delete all the files ***
            If FileToDelete > 0 Then
                For DirInd = 0 To FileToDelete - 1
                    Kill(FileToDeleteList(DirInd))
                Next
                ' *** Add to the total of deleted file(s) ***
                TotalFileToDelete = FileToDelete

                ' *** Delete all empty directory ***
                ' *** We know that subdir are after in the array list
                On Error Resume Next    ' *** Ignore the API error
                ' Walking the list backwards removes sub-folders before their parents. RmDir fails
                ' on a folder that still holds files and that error is ignored, so only empty
                ' folders go; index 0 is the target folder itself and is removed too when left
                ' empty. This runs only when at least one file was deleted.
                For DirInd = UBound(DstDirList) To 0 Step -1
                    RmDir(DstDirList(DirInd).DirName)
                Next
                On Error GoTo ButtonSync_ClickERR
            End If
        End If

        ' *** Get the total of free space ***
        DstDrive = Microsoft.VisualBasic.Left(DstDir, InStr(DstDir, ":"))
        ' DstDrive is the text up to and including the colon, e.g. "E:" from "E:\Music\"; DstDir
        ' now holds the last folder scanned, which lies under the target. A path with no colon
        ' gives an empty drive.
        DriveFreeSpace = GetDriveFreeSpace(DstDrive)

        LabelStatus.Text = "Checking amount of space needed..."
        TotalFreeSpaceNeeded = 0
        TotalFileToCopy = 0
        ProgressBarFile.Visible = True
        ProgressBarFile.Value = 0
        FileToCopyInd = 0
        FileMissing = 0
        ReDim FileMissingList(0)
        For DirInd = 0 To UBound(SrcDirList)
            For FileInd = 0 To SrcDirList(DirInd).NbFile - 1

                ' *** Get the destination directory ***
                DstDir = SrcDirList(DirInd).DirName

                If ButtonCancel.Enabled = False Then GoTo UserCancel

                FileSrcName = SrcDirList(DirInd).FileName(FileInd).SrcName
                FileDstName = SrcDirList(DirInd).FileName(FileInd).DstName

                ' *** Is the file present on the HD ***
                If Len(Dir(FileSrcName, FileAttribute.Normal)) = 0 Then
                    ' *** no, remove the file from the playlist (it will write inside the M3U) ***
                    For ListInd = 0 To FileMissing - 1
                        If FileMissingList(ListInd) = FileSrcName Then Exit For
                    Next
                    ' Each missing source is recorded once, however many playlists list it, and it
                    ' is never copied.
                    If ListInd >= FileMissing Then
                        ReDim Preserve FileMissingList(FileMissing)
                        FileMissingList(FileMissing) = FileSrcName
                        FileMissing = FileMissing + 1
                    End If
                    SrcDirList(DirInd).FileName(FileInd).CopyFile = False
                Else
                    ' *** Check the free space needed: Yes ***
                    If SrcDirList(DirInd).FileName(FileInd).CopyFile = True Then
                        TotalFreeSpaceNeeded = TotalFreeSpaceNeeded + FileLen(FileSrcName)
                        TotalFileToCopy = TotalFileToCopy + 1
                    Else
                        ' *** Is the source file newer than target file: Yes ***
                        SrcFileDate = FileDateTime(FileSrcName)
                        ' CopyFile is False here only because a file with the same name was found
                        ' in the target folder, so that file exists to be dated.
                        DstFileDate = FileDateTime(DstDir + FileDstName)
                        ' *** Compare the 2 date to see if the source file is newer than the dest. one
                        If SrcFileDate > DstFileDate Then
                            ' A replaced file only needs the size difference: a 5 MB source over a
                            ' 4 MB copy adds 1 MB, and a smaller source lowers the total.
                            TotalFreeSpaceNeeded = TotalFreeSpaceNeeded + FileLen(FileSrcName) - FileLen(DstDir + FileDstName)
                            SrcDirList(DirInd).FileName(FileInd).ReplaceFile = True
                            ' *** Increment the total of file to copy ***
                            TotalFileToCopy = TotalFileToCopy + 1
                        End If
                    End If
                End If

                FileToCopyInd = FileToCopyInd + 1
                ' NbSrcFile is never zero here, since this line runs only for a listed entry.
                ' Example: entry 37 of 250 gives 14.8, shown as 15.
                ProgressBarFile.Value = CInt((FileToCopyInd * 100) / NbSrcFile)
                ' Sizes are shown in MB of 1024 × 1024 bytes, e.g. 5,242,880 bytes as 5.0.
                LabelFileSize.Text = Format(TotalFreeSpaceNeeded / (1024 * 1024), "###,###,##0.0") + "/" + Format(DriveFreeSpace / (1024 * 1024), "###,###,##0.0") + " MB"
                Application.DoEvents()
            Next
        Next
        ' The space check below is skipped when DriveFreeSpace is 0 or less.
        ProgressBarFile.Visible = False

        ' *** Check if the space needed is correct
        If DriveFreeSpace > 0 And (TotalFreeSpaceNeeded > DriveFreeSpace) Then
            LabelStatus.Text = ""
            LabelFileSize.Text = ""
            MsgBox("Needed space: " + Format(TotalFreeSpaceNeeded / (1024 * 1024), "###,###,##0.0") + " MB    Free space: " + Format(DriveFreeSpace / (1024 * 1024), "###,###,##0.0") + " MB" + vbCrLf + vbCrLf + "There is not enough space on the specified drive " + DstDrive, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1)
            GoTo UserCancel
        End If

        ' *** Add all source file ***
        If TotalFileToCopy > 0 Then
            LabelStatus.Text = "Adding the missing files..."

            ' *** Initialize the progress bar ***
            ProgressBarTotal.Visible = True
            ProgressBarTotal.Value = 0
            Application.DoEvents()
            ' Progress bar stat
            FileStat = 0

            ' *** Print the status on the form
            LabelFileDone.Text = CStr(FileStat) + "/" + CStr(TotalFileToCopy)

            ' *** Browse all file to copy ***
            For DirInd = 0 To UBound(SrcDirList)
                For FileInd = 0 To SrcDirList(DirInd).NbFile - 1

                    ' *** Get the directory ***
                    DstDir = SrcDirList(DirInd).DirName

                    ' *** Is the target dir is present: no ***
                    If Len(Dir(Microsoft.VisualBasic.Left(DstDir, Len(DstDir) - 1), FileAttribute.Directory)) = 0 Then
                        ' *** create the directory ***
                        MkDir(Microsoft.VisualBasic.Left(DstDir, Len(DstDir) - 1))
                    End If

                    If ButtonCancel.Enabled = False Then GoTo UserCancel

                    FileSrcName = SrcDirList(DirInd).FileName(FileInd).SrcName
                    FileDstName = SrcDirList(DirInd).FileName(FileInd).DstName

                    If SrcDirList(DirInd).FileName(FileInd).CopyFile = True Then

                        LabelStatus.Text = "Adding: " + DstDir + FileDstName
                        ProgressBarFile.Visible = True
                        ProgressBarFile.Value = 0
                        ' CancelCopy is passed by reference; a Cancel click handled during the
                        ' progress callback's DoEvents sets it to -1, which makes CopyFileEx stop
                        ' the copy under way. A copy that fails otherwise ends the sync with an error.
                        If CopyFileEx(FileSrcName, DstDir + FileDstName, ProgressRoutine, 0, CancelCopy, 0) = 0 And CancelCopy = 0 Then Err.Raise(vbObjectError, , "The file " + FileSrcName + " could not be copied to " + DstDir + FileDstName + ".")

                    ElseIf SrcDirList(DirInd).FileName(FileInd).ReplaceFile = True Then

                        ' *** replace a file in the target directory
                        LabelStatus.Text = "Replacing: " + DstDir + FileDstName
                        ProgressBarFile.Visible = True
                        ProgressBarFile.Value = 0
                        Kill(DstDir + FileDstName)
                        If CopyFileEx(FileSrcName, DstDir + FileDstName, ProgressRoutine, 0, CancelCopy, 0) = 0 And CancelCopy = 0 Then Err.Raise(vbObjectError, , "The file " + FileSrcName + " could not be copied to " + DstDir + FileDstName + ".")

                    End If

                    ' ProgressBarFile is made visible only when this entry was copied or replaced,
                    ' so its visibility is what tells this step to count the file in FileStat;
                    ' entries left as they are add nothing.
                    If ProgressBarFile.Visible = True Then
                        ' *** Increment the status of the total progress bar ***
                        FileStat = FileStat + 1

                        ProgressBarFile.Visible = False
                        LabelFileSize.Text = ""
                        LabelStatus.Text = ""
                    End If

                    If ButtonCancel.Enabled = False Then GoTo UserCancel

                    ' TotalFileToCopy is above zero inside this block. Example: 3 of 8 files gives
                    ' 37.5, which CInt rounds to 38.
                    ProgressBarTotal.Value = CInt((FileStat * 100) / TotalFileToCopy)
                    Me.Text = CStr(ProgressBarTotal.Value) + "% - " + My.Application.Info.Title
                    LabelFileDone.Text = CStr(FileStat) + "/" + CStr(TotalFileToCopy)

                    Application.DoEvents()
                Next
            Next
        End If

        ' *** Display missing file ***
        If FileMissing > 0 Then
            ' The run ends here without the completion message; the status text above is kept,
            ' since the cancelled text is written only after a cancel click.
            FormMissingFile.ShowDialog()

            LabelStatus.Text = "Some file(s) specified in the playlist does not exist."
            GoTo UserCancel
        End If

        ' *** Finished ***
        If FileStat = 0 And TotalFileToDelete = 0 Then
            LabelStatus.Text = "Synchronization with specified target was already done."
        ElseIf TotalFileToDelete = 0 Then
            LabelStatus.Text = "Synchronization completed (" + CStr(FileStat) + " file(s) copied)"
        ElseIf FileStat = 0 Then
            LabelStatus.Text = "Synchronization completed (" + CStr(TotalFileToDelete) + " file(s) deleted)"
        Else
            LabelStatus.Text = "Synchronization completed (" + CStr(FileStat) + " file(s) copied, " + CStr(TotalFileToDelete) + " file(s) deleted)"
        End If
        ' Success also jumps to UserCancel to reuse the control reset; the cancelled text there is
        ' written only if the Cancel button was disabled.
        GoTo UserCancel

' Any error shows its message and falls through to UserCancel so the controls are restored.
ButtonSync_ClickERR:
        MsgBox("ButtonSync_Click() " + Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "Error - " + Me.Text)

UserCancel:
        ' *** Display a message only if it is the first time the user clicks on the Cancel button ***
        If ButtonCancel.Enabled = False Then
            LabelStatus.Text = "Synchronization cancelled"
            ButtonCancel.Enabled = True
        End If

        ' *** Reset the initial IHM ***
        ProgressBarFile.Visible = False
        LabelFileSize.Text = ""
        ProgressBarTotal.Visible = False
        LabelFileDone.Text = ""
        Me.Text = My.Application.Info.Title
        ButtonSync.Visible = True
        ButtonCancel.Visible = False
        ButtonAddM3UFile.Enabled = True
        ButtonRemoveM3UFile.Enabled = True
        TextBoxTargetDir.Enabled = True
        ButtonBrowseTargetDir.Enabled = True
        ButtonOption.Enabled = True
        ButtonAbout.Enabled = True
    End Sub

    Private Sub ButtonBrowseTargetDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowseTargetDir.Click

        TextBoxTargetDir.Text = BrowseDirectory(Me.Handle.ToInt32, "Select target directory to synchronize with:")

    End Sub
    Private Sub ButtonOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOption.Click

        FormOption.ShowDialog()

    End Sub
    ''' <summary>
    ''' Returns the sub-path, ending in "\" or empty, to put under the target folder for one entry,
    ''' chosen by Opt.AddPath. With FilePath Music\Rock\Band\Album after the drive is removed: 2
    ''' keeps it all, 3 gives Album, 4 gives Band\Album, 5 gives Rock\Band\Album, 6 gives
    ''' Band\Album. Values not listed also keep it all.
    ''' </summary>
    Private Function GetAddedPath(ByVal MP3File As String, ByVal M3UFile As String) As String
        Dim FilePath As String
        Dim PathPos As Integer
        Dim DirCount As Integer

        ' *** Get the MP3 file path ***
        FilePath = GetFilePath(MP3File)
        ' *** Remove drive in the path ***
        PathPos = InStr(FilePath, ":")
        ' Skips both the colon and the backslash after it, so "D:\Music" becomes "Music"; a path
        ' rooted with "\" and no drive loses that "\", so "\Music" becomes "Music" too.
        If PathPos > 0 Then FilePath = Mid(FilePath, PathPos + 2)
        If Mid(FilePath, 1, 1) = "\" Then FilePath = Mid(FilePath, 2)

        Select Case Opt.AddPath

            Case 0
                ' *** otherwise copy only the MP3 file ***
                FilePath = ""

            Case 1
                ' *** Add the M3U file name as path (without extension) ***
                FilePath = ChangeFileExt(GetFileName(M3UFile), "")

            Case 2
                ' *** Do nothing ***

            Case 3
                ' *** Get only the last sub-dir name the MP3 file path ***
                For PathPos = Len(FilePath) To 1 Step -1
                    If Mid(FilePath, PathPos, 1) = "\" Then
                        ' *** Remove all before the MP3 last subdir needeed in the path ***
                        FilePath = Mid(FilePath, PathPos + 1)
                        Exit For
                    End If
                Next

            ' With fewer than two backslashes the path is kept whole; the same holds for case 3
            ' with none.
            Case 4
                ' *** Get the last 2 sub-dir name the MP3 file path ***
                DirCount = 0
                For PathPos = Len(FilePath) To 1 Step -1
                    If Mid(FilePath, PathPos, 1) = "\" Then
                        DirCount = DirCount + 1
                        ' *** Remove all before the 2 MP3 subdirs needeed in the path ***
                        If DirCount = 2 Then
                            FilePath = Mid(FilePath, PathPos + 1)
                            Exit For
                        End If
                    End If
                Next

            Case 5
                ' *** Get all path except 1st and 2nd sub-dir name ***
                PathPos = InStr(FilePath, "\")
                If PathPos > 0 Then
                    FilePath = Mid(FilePath, PathPos + 1)
                End If

            Case 6
                ' *** Get all path except 1st, 2nd and 3rd sub-dir name ***
                PathPos = InStr(FilePath, "\")
                If PathPos > 0 Then
                    FilePath = Mid(FilePath, PathPos + 1)
                End If
                PathPos = InStr(FilePath, "\")
                If PathPos > 0 Then
                    FilePath = Mid(FilePath, PathPos + 1)
                End If

         End Select

        If FilePath <> "" Then
            GetAddedPath = FilePath + "\"
        Else
            GetAddedPath = ""
        End If

    End Function

    ''' <summary>
    ''' Builds the file name used in the target folder. With numbering on, any leading digits of the
    ''' name are dropped and FileNumber takes their place, padded to at least three digits.
    ''' Examples, number 7 of 250: "05 Song.mp3" gives "007 Song.mp3", "Song.mp3" gives
    ''' "007-Song.mp3".
    ''' </summary>
    Private Function GetDstFile(ByVal MP3File As String, ByVal FileNumber As UInteger, ByVal NbSrcFile As UInteger) As String
        Dim FmtPrefix As String
        Dim FmtNumber As UInteger
        Dim MP3PathPos As Integer

        ' *** Get the file name only ***
        MP3File = GetFileName(MP3File)

        ' *** Get the format prefix ***
        If Opt.PrefixWithNumber = True Then
            FmtNumber = NbSrcFile
            ' One extra digit per factor of ten above 999, so 250 files give "007" and 12,000 give
            ' "00007".
            FmtPrefix = "00#"
            While FmtNumber >= 1000
                FmtPrefix = "0" + FmtPrefix
                FmtNumber = FmtNumber / 10
            End While

            For MP3PathPos = 1 To Len(MP3File)
                If IsNumeric(Mid(MP3File, MP3PathPos, 1)) = False Then Exit For
            Next

            ' A space or hyphen after the old digits is kept as the separator; otherwise a hyphen
            ' is inserted.
            If Mid(MP3File, MP3PathPos, 1) = " " Or Mid(MP3File, MP3PathPos, 1) = "-" Then
                GetDstFile = Format(FileNumber, FmtPrefix) + Mid(MP3File, MP3PathPos)
            Else
                GetDstFile = Format(FileNumber, FmtPrefix) + "-" + Mid(MP3File, MP3PathPos)
            End If
        Else
            GetDstFile = MP3File
        End If

    End Function

    ''' <summary>
    ''' Counts the listed files that exist and their total size for the labels, and removes from the
    ''' list any playlist that no longer exists.
    ''' </summary>
    Private Sub RefreshFileStat()
        Dim MyText As String
        Dim FilePos As Integer
        Dim ListInd As Integer
        Dim FileStat As UInteger
        Dim MP3File As String
        Dim M3UDir As String
        Dim M3UFile As String

        On Error GoTo RefreshFileStatERR

        FileStat = 0
        FileSize = 0
        ' *** Browse all the m3u file in the list ***
        For ListInd = 0 To ListBoxM3UFile.Items.Count - 1
            ' Items.Remove below shortens the list while the For bound stays fixed; this guard
            ' stops the index from running past the end.
            If ListInd >= ListBoxM3UFile.Items.Count Then Exit For
            M3UFile = ListBoxM3UFile.Items.Item(ListInd)
            M3UDir = GetFilePath(M3UFile) + "\"

            If Len(Dir(M3UFile, FileAttribute.Normal)) = 0 Then
                MsgBox("The file " + M3UFile + " was not found and it will be removed from the list.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1)
                ListBoxM3UFile.Items.Remove(M3UFile)
                ' The next playlist has moved into this index, so it is read on the next pass.
                ListInd = ListInd - 1
            Else
                MyText = My.Computer.FileSystem.ReadAllText(M3UFile)
                Do While MyText <> ""
                    ' *** Search for a \r or a \n ***
                    FilePos = InStr(MyText, vbCr)
                    If FilePos = 0 Then FilePos = InStr(MyText, vbLf)
                    ' *** Last line without line break ***
                    If FilePos = 0 Then FilePos = Len(MyText) + 1

                    ' *** Needed to ignore the comment # and the empty line
                    If Microsoft.VisualBasic.Left(MyText, 1) <> "#" And FilePos > 1 Then

                        ' *** Get the file inside the m3u ***
                        MP3File = Microsoft.VisualBasic.Left(MyText, FilePos - 1)
                        ' *** Add the m3u path if only the file name without path in the m3u ***
                        If Mid(MP3File, 1, 1) <> "\" And Mid(MP3File, 2, 1) <> ":" Then MP3File = M3UDir + MP3File

                        ' *** Check if the file is present on the HD ***
                        If Len(Dir(MP3File, FileAttribute.Normal)) > 0 Then

                            ' *** Yes, so increment the total of file and the total of file size ***
                            FileStat = FileStat + 1
                            ' Entries listed in more than one playlist are counted each time.
                            FileSize = FileSize + FileLen(MP3File)
                        End If
                    End If
                    ' *** Jump to the next line ***
                    FilePos = InStr(MyText, vbLf)
                    If FilePos > 0 Then
                        MyText = Mid(MyText, FilePos + 1)
                    Else
                        MyText = ""
                    End If

                Loop
            End If
        Next
        LabelFile.Text = CStr(FileStat)
        LabelSize.Text = Format(FileSize / (1024 * 1024), "###,###,##0.00") + " MB"
        Exit Sub

RefreshFileStatERR:
        MsgBox("RefreshFileStat() " + Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "Error - " + Me.Text)

    End Sub

    ''' <summary>
    ''' Returning nothing yields 0, which tells CopyFileEx to continue; cancelling goes through
    ''' CancelCopy instead.
    ''' </summary>
    Private Function CopyProgress(ByVal totalFileSize As Long, ByVal totalBytesTransferred As Long, ByVal streamSize As Long, ByVal streamBytesTransferred As Long, ByVal dwStreamNumber As Integer, ByVal dwCallbackReason As Integer, ByVal hSourceFile As Integer, ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer
        ' An empty file has nothing to show, and dividing by its zero size would fail.
        If totalFileSize > 0 Then ProgressBarFile.Value = Int(totalBytesTransferred / totalFileSize * 100)
        LabelFileSize.Text = Format(totalBytesTransferred / (1024 * 1024), "###,###,##0.0") + "/" + Format(totalFileSize / (1024 * 1024), "###,###,##0.0") + " MB"
        ' This is what lets a Cancel click run while a file is copying.
        Application.DoEvents()
    End Function

End Class

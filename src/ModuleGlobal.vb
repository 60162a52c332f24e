''' <summary>
''' Options kept between sessions, the lists that a sync fills for its dialogs, and the path and
''' folder helpers shared by the forms.
''' </summary>
Module ModuleGlobal

    ' *** Options structure ***
    Public Structure tOption
        Dim Target As String
        ''' <summary>
        ''' Number of used entries in M3UList.
        ''' </summary>
        Dim M3UListSize As Integer
        Dim M3UList() As String
        ''' <summary>
        ''' Folder layout under the target, 0 to 6, as FormMain.GetAddedPath reads it.
        ''' </summary>
        Dim AddPath As Integer
        Dim PrefixWithNumber As Boolean
        Dim AskDelFile As Boolean
    End Structure

    Public Opt As tOption

    ' *** Files found by the sync: to delete from the target, and missing from the source ***
    Public FileToDelete As Integer
    Public FileToDeleteList() As String
    Public FileMissing As Integer
    Public FileMissingList() As String

    Private Const AppName As String = "M3USync"
    Private Const Section As String = "Option"

    Public Sub LoadOption()
        Dim ListInd As Integer

        Opt.Target = GetSetting(AppName, Section, "Target", "")
        Opt.M3UListSize = CInt(GetSetting(AppName, Section, "M3UListSize", "0"))
        ReDim Opt.M3UList(Opt.M3UListSize)
        For ListInd = 0 To Opt.M3UListSize - 1
            Opt.M3UList(ListInd) = GetSetting(AppName, Section, "M3UList" & ListInd, "")
        Next
        Opt.AddPath = CInt(GetSetting(AppName, Section, "AddPath", "0"))
        Opt.PrefixWithNumber = CBool(GetSetting(AppName, Section, "PrefixWithNumber", "False"))
        Opt.AskDelFile = CBool(GetSetting(AppName, Section, "AskDelFile", "True"))
    End Sub

    Public Sub SaveOption()
        Dim ListInd As Integer

        SaveSetting(AppName, Section, "Target", Opt.Target)
        SaveSetting(AppName, Section, "M3UListSize", CStr(Opt.M3UListSize))
        For ListInd = 0 To Opt.M3UListSize - 1
            SaveSetting(AppName, Section, "M3UList" & ListInd, Opt.M3UList(ListInd))
        Next
        SaveSetting(AppName, Section, "AddPath", CStr(Opt.AddPath))
        SaveSetting(AppName, Section, "PrefixWithNumber", CStr(Opt.PrefixWithNumber))
        SaveSetting(AppName, Section, "AskDelFile", CStr(Opt.AskDelFile))
    End Sub

    ''' <summary>
    ''' Position of the last "\" or "/" in FileName, 0 when there is none.
    ''' </summary>
    Private Function LastSeparator(ByVal FileName As String) As Integer
        LastSeparator = Math.Max(InStrRev(FileName, "\"), InStrRev(FileName, "/"))
    End Function

    ''' <summary>
    ''' The folder of FileName, without its final separator.
    ''' </summary>
    Public Function GetFilePath(ByVal FileName As String) As String
        GetFilePath = Left(FileName, Math.Max(LastSeparator(FileName) - 1, 0))
    End Function

    Public Function GetFileName(ByVal FileName As String) As String
        GetFileName = Mid(FileName, LastSeparator(FileName) + 1)
    End Function

    ''' <summary>
    ''' The extension of FileName, without the dot; empty when it has none.
    ''' </summary>
    Public Function GetFileExt(ByVal FileName As String) As String
        Dim DotPos As Integer

        FileName = GetFileName(FileName)
        DotPos = InStrRev(FileName, ".")
        If DotPos > 0 Then
            GetFileExt = Mid(FileName, DotPos + 1)
        Else
            GetFileExt = ""
        End If
    End Function

    ''' <summary>
    ''' FileName with its extension, dot included, replaced by NewExt.
    ''' </summary>
    Public Function ChangeFileExt(ByVal FileName As String, ByVal NewExt As String) As String
        Dim Ext As String

        Ext = GetFileExt(FileName)
        If Ext <> "" Then FileName = Left(FileName, Len(FileName) - Len(Ext) - 1)
        ChangeFileExt = FileName + NewExt
    End Function

    ''' <summary>
    ''' The free bytes of a drive such as "E:"; 0 when it can't be read.
    ''' </summary>
    Public Function GetDriveFreeSpace(ByVal Drive As String) As Long
        On Error GoTo GetDriveFreeSpaceERR
        GetDriveFreeSpace = New System.IO.DriveInfo(Drive).AvailableFreeSpace
        Exit Function

GetDriveFreeSpaceERR:
        GetDriveFreeSpace = 0
    End Function

    ''' <summary>
    ''' Asks for a folder; returns it, or an empty string when the dialog is cancelled.
    ''' </summary>
    Public Function BrowseDirectory(ByVal hWnd As Integer, ByVal Title As String) As String
        Dim dlgFolder As New FolderBrowserDialog

        dlgFolder.Description = Title
        If dlgFolder.ShowDialog(Control.FromHandle(New IntPtr(hWnd))) = DialogResult.OK Then
            BrowseDirectory = dlgFolder.SelectedPath
        Else
            BrowseDirectory = ""
        End If
    End Function

End Module

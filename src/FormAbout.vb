Public NotInheritable Class FormAbout

    Private Sub FormAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        '  by parsing out the application settings for the
        '  assembly associated with the current application.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.LinkLabelCompanyHome.Text = "BravoTor Home"
        Me.TextBoxDescription.Text = My.Application.Info.Description() & vbNewLine + vbNewLine + "Special thank to FastIcon (http://www.fasticon.com) for their nice icons."
    End Sub

    ''' <summary>
    ''' OkButton also has DialogResult Cancel, which closes a modal dialog on its own. Close covers
    ''' the case where the form is shown modeless.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    'Shell For SysInfo
    Private Sub SysInfoButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SysInfoButton.Click
        StartSysInfo()
    End Sub

    'Registry Const need to run msinfo
    Const READ_CONTROL As Integer = &H20000
    Const KEY_QUERY_VALUE As Short = &H1S
    Const KEY_SET_VALUE As Short = &H2S
    Const KEY_CREATE_SUB_KEY As Short = &H4S
    Const KEY_ENUMERATE_SUB_KEYS As Short = &H8S
    Const KEY_NOTIFY As Short = &H10S
    Const KEY_CREATE_LINK As Short = &H20S
    ''' <summary>
    ''' Each flag is a separate bit, so their sum equals their bitwise OR: &amp;H3F plus &amp;H20000
    ''' gives &amp;H2003F.
    ''' </summary>
    Const KEY_ALL_ACCESS As Double = KEY_QUERY_VALUE + KEY_SET_VALUE + KEY_CREATE_SUB_KEY + KEY_ENUMERATE_SUB_KEYS + KEY_NOTIFY + KEY_CREATE_LINK + READ_CONTROL

    Const REG_SZ As Short = 1
    Const REG_DWORD As Short = 4
    Const gREGKEYSYSINFOLOC As String = "SOFTWARE\Microsoft\Shared Tools Location"
    Const gREGVALSYSINFOLOC As String = "MSINFO"
    Const gREGKEYSYSINFO As String = "SOFTWARE\Microsoft\Shared Tools\MSINFO"
    Const gREGVALSYSINFO As String = "PATH"

    ''' <summary>
    ''' The ANSI entry points are used, so strings are passed as single-byte text and all sizes are
    ''' counted in bytes.
    ''' </summary>
    Private Declare Function RegOpenKeyEx Lib "advapi32" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Private Declare Function RegQueryValueEx Lib "advapi32" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegCloseKey Lib "advapi32" (ByVal hKey As Integer) As Integer

    Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Const ERROR_SUCCESS As Short = 0

    ''' <summary>
    ''' Tries the full program path first. If that fails, it builds the path from the shared tools
    ''' folder plus MSINFO32.EXE.
    ''' </summary>
    Public Sub StartSysInfo()
        ' Also catches a failing Shell call, so every launch failure ends in the message box.
        On Error GoTo SysInfoErr

        Dim rc As Boolean
        Dim KeyValue As String = ""

        'Try To Get System Info Program Path\Name From Registry...
        rc = GetKeyValue(HKEY_LOCAL_MACHINE, gREGKEYSYSINFO, gREGVALSYSINFO, KeyValue)

        'Try To Get System Info Program Path Only From Registry...
        If Not rc Then
            ' This value holds only a folder, so the file name is appended and its existence
            ' checked with Dir before launching.
            rc = GetKeyValue(HKEY_LOCAL_MACHINE, gREGKEYSYSINFOLOC, gREGVALSYSINFOLOC, KeyValue)
            'Validate That Value Has Been Set
            If Not rc OrElse Dir(KeyValue & "\MSINFO32.EXE") = "" Then GoTo SysInfoErr
            'Set Path And File Name Of SysInfo Application Here
            KeyValue = KeyValue & "\MSINFO32.EXE"
        End If

        'Start The Application
        Call Shell(KeyValue, AppWinStyle.NormalFocus)

        Exit Sub
SysInfoErr:
        MsgBox("System Information Is Unavailable At This Time")

    End Sub


    ''' <summary>
    ''' Reads one value under KeyRoot\KeyName. On any open or query failure it returns False and
    ''' sets KeyVal to "". Only REG_SZ and REG_DWORD data are copied into KeyVal; other types return
    ''' True with KeyVal left as passed in.
    ''' </summary>
    Function GetKeyValue(ByRef KeyRoot As Integer, ByRef KeyName As String, ByRef SubKeyRef As String, ByRef KeyVal As String) As Boolean
        Dim i As Integer                            ' Loop Counter
        Dim rc As Integer                           ' Return Code
        Dim hKey As Integer                         ' Handle To An Open Registry Key
        Dim KeyValType As Integer                   ' Data Type Of A Registry Key
        Dim tmpVal As String                        ' Tempory Storage For A Registry Key Value
        Dim KeyValSize As Integer                   ' Size Of Registry Key Variable
        '------------------------------------------------------------
        ' Open RegKey Under KeyRoot {HKEY_LOCAL_MACHINE...}
        '------------------------------------------------------------
        rc = RegOpenKeyEx(KeyRoot, KeyName, 0, KEY_QUERY_VALUE, hKey) 'Open Registry Key

        If (rc <> ERROR_SUCCESS) Then GoTo GetKeyError          ' Handle Error...

        ' Buffer of 1024 characters. A value longer than this makes the query fail, so the
        ' function returns False.
        tmpVal = New String(vbNullChar, 1024)                 ' Allocate Variable Space
        KeyValSize = 1024                                       ' Mark Variable Size

        '------------------------------------------------------------
        ' Retrieve Registry Key Value...
        '------------------------------------------------------------
        rc = RegQueryValueEx(hKey, SubKeyRef, 0, _
                             KeyValType, tmpVal, KeyValSize)    ' Get/Create Key Value

        If (rc <> ERROR_SUCCESS) Then GoTo GetKeyError          ' Handle Errors
        ' After the query, KeyValSize holds the number of bytes written. If the last of those is a
        ' null, it is dropped. For example, "C:\Tools" comes back as size 9 and is cut to 8
        ' characters.
        If (Asc(Mid(tmpVal, KeyValSize, 1)) = 0) Then           ' Win95 Adds Null Terminated String...
            tmpVal = Strings.Left(tmpVal, KeyValSize - 1)       ' Null Found, Extract From String
        Else                                                    ' WinNT Does NOT Null Terminate String...
            tmpVal = Strings.Left(tmpVal, KeyValSize)           ' Null Not Found, Extract String Only
        End If
        '------------------------------------------------------------
        ' Determine Key Value Type For Conversion...
        '------------------------------------------------------------
        Select Case KeyValType                                  ' Search Data Types...
            Case REG_SZ                                         ' String Registry Key Data Type
                KeyVal = tmpVal                                     ' Copy String Value
            Case REG_DWORD                                      ' Double Word Registry Key Data Type
                ' Walks from the last character back to the first, so the high-order byte, stored
                ' last, comes first in the hex text.
                For i = Len(tmpVal) To 1 Step -1                    ' Convert Each Bit
                    KeyVal = KeyVal + _
                             Hex(Asc(Mid(tmpVal, i, 1)))
                    ' Build Value Char. By Char.
                Next
                KeyVal = "&h" + KeyVal                              ' Convert Double Word To String
        End Select

        GetKeyValue = True                                          ' Return Success
        rc = RegCloseKey(hKey)                                      ' Close Registry Key
        Exit Function                                               ' Exit
' Reached when the key cannot be opened or the value cannot be read.
GetKeyError:      ' Cleanup After An Error Has Occured...
        KeyVal = ""                                                 ' Set Return Val To Empty String
        GetKeyValue = False                                         ' Return Failure
        rc = RegCloseKey(hKey)                                      ' Close Registry Key
    End Function

    Private Sub LinkLabelCompanyHome_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelCompanyHome.LinkClicked
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
            ' Mono can't open an address by itself, so xdg-open hands it to the browser.
            System.Diagnostics.Process.Start("xdg-open", "http://bravotor.example")
        Else
            System.Diagnostics.Process.Start("http://bravotor.example")
        End If
    End Sub
End Class

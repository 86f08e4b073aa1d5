' Handles per-user install tasks: it puts a desktop shortcut to a file in the application's
' startup folder, and it adds or removes the running executable in the current user's Run registry
' key so the program starts at logon. Shortcut failures appear in a message box rather than
' propagating.
Imports IWshRuntimeLibrary

Public Module ModuleInstall

    Public Sub CreateShortCut(FileName As String, Title As String)
        Try
            Dim WshShell As New WshShell
            Dim shortcut As IWshShortcut
            Dim DesktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            shortcut = WshShell.CreateShortcut(DesktopPath & "\" & Title & ".lnk")
            shortcut.TargetPath = Application.StartupPath & "\" & FileName
            shortcut.WorkingDirectory = Application.StartupPath
            shortcut.Save()
        Catch ex As Exception
            MessageBox.Show("Could not create the shortcut" & Environment.NewLine & ex.Message,
                            "IntraSell Starter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SetAutostart(autostart As Boolean)
        Dim AppName As String = Application.ProductName
        Dim AppPath As String = Application.ExecutablePath
        If autostart Then
            With Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                ' The path is quoted so that paths with spaces still launch. The product name is
                ' the value name, and removal looks it up by the same name.
                .SetValue(AppName, """" & AppPath & """")
                .Close()
            End With
        Else
            With Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                ' Passing False means that removing an entry that is not there does not throw.
                .DeleteValue(AppName, False)
                .Close()
            End With
        End If
    End Sub

End Module

''' <summary>
''' Sets the program up for the current user: CreateShortCut puts a desktop link to a file in the
''' startup folder, and SetAutostart adds or removes the executable's entry under the per-user Run
''' registry key.
''' </summary>
Public Module ModuleInstall
    Public Sub CreateShortCut(FileName As String, Title As String)
        Try
            Dim objShortcut As IWshRuntimeLibrary.IWshShortcut
            Dim WSHShell As New IWshRuntimeLibrary.WshShell
            Dim desktopLocation = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            objShortcut = WSHShell.CreateShortcut(desktopLocation & "\" & Title & ".lnk")
            ' FileName is taken relative to the startup folder, which also becomes the shortcut's
            ' working directory.
            objShortcut.TargetPath = Application.StartupPath + "\" + FileName
            objShortcut.WorkingDirectory = Application.StartupPath
            objShortcut.Save()

        Catch ex As Exception
            MessageBox.Show("Could not create the shortcut" & Environment.NewLine & ex.Message, "IntraSell Starter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SetAutostart(autostart As Boolean)
        Dim appName = Application.ProductName
        Dim exePath = Application.ExecutablePath

        If (autostart) Then
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                         ("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            ' The value name is the product name, and the path is quoted so Windows reads a path
            ' with spaces as one command.
            regKey.SetValue(appName, """" & exePath & """")
            regKey.Close()
        Else
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                         ("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            ' False makes removal a no-op when no entry exists.
            regKey.DeleteValue(appName, False)
            regKey.Close()
        End If
    End Sub
End Module

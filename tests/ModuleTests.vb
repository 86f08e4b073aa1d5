Imports Microsoft.Win32

''' <summary>The modules' jobs: the wallpaper, deleting folders, and the starter alone in its folder.</summary>
Public Class ModuleTests

    <Fact>
    Public Sub SetWallpaper_RejectsEmptyOrMissingImage()
        InstallFolder()
        Assert.Throws(Of ArgumentException)(Sub() WallpaperHelper.SetWallpaper(" "))
        Assert.Throws(Of FileNotFoundException)(Sub() WallpaperHelper.SetWallpaper("TALSAVIK_HOME.png", WallpaperHelper.WallpaperStyle.Fill))
    End Sub

    <Fact>
    Public Sub SetWallpaper_WritesFillStyleBeforeWindowsSetsTheImage()
        InstallFolder()
        IO.File.WriteAllText("TALSAVIK_HOME.png", "")
        Using desktopKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            desktopKey.SetValue("TileWallpaper", "1")
        End Using
        ' Windows' user32 call that sets the image is not here.
        Assert.ThrowsAny(Of Exception)(Sub() WallpaperHelper.SetWallpaper("TALSAVIK_HOME.png", WallpaperHelper.WallpaperStyle.Fill))
        Using desktopKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop")
            Assert.Equal("10", desktopKey.GetValue("WallpaperStyle"))
            Assert.Equal("0", desktopKey.GetValue("TileWallpaper"))
        End Using
    End Sub

    <Fact>
    Public Sub GetCurrentWallpaper_ReadsTheValueBack()
        InstallFolder()
        Using desktopKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            desktopKey.SetValue("WallPaper", "bild.png")
        End Using
        Assert.Equal("bild.png", WallpaperHelper.GetCurrentWallpaper())
    End Sub

    <Fact>
    Public Sub KillFolder_DeletesReadOnlyFilesAndAcceptsAbsentFolder()
        Dim folder As String = Path.Combine(InstallFolder(), "alt")
        Directory.CreateDirectory(folder)
        IO.File.WriteAllText(Path.Combine(folder, "a.txt"), "")
        IO.File.SetAttributes(Path.Combine(folder, "a.txt"), FileAttributes.ReadOnly)
        Assert.True(KillFolder(folder))
        Assert.False(Directory.Exists(folder))
        Assert.True(KillFolder(folder))
    End Sub

    <Fact>
    Public Sub StarterAloneInItsFolder_LoadsTheStandInsFromItsResources()
        Dim folder As String = InstallFolder()
        For Each file In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.*")
            Dim name As String = Path.GetFileName(file)
            If name.StartsWith("IntraSell_Net_Starter.exe") OrElse name.StartsWith("System.") Then IO.File.Copy(file, Path.Combine(folder, name))
        Next
        Assert.False(IO.File.Exists(Path.Combine(folder, "ScriptingStubs.dll")))
        ' No update server: the started window logs that and starts nothing.
        Dim config As String = Path.Combine(folder, "IntraSell_Net_Starter.exe.config")
        IO.File.WriteAllText(config, IO.File.ReadAllText(config).Replace("http://localhost:8080/", "http://localhost:9/"))
        Dim shortcut As String = Path.Combine(Desktop, "IntraSell RemoteSupport.lnk")
        IO.File.Delete(shortcut)
        Using starter = Process.Start(New ProcessStartInfo("mono", "IntraSell_Net_Starter.exe") With {.WorkingDirectory = folder, .UseShellExecute = False})
            Try
                Assert.True(WaitFor(Function() IO.File.Exists(shortcut) AndAlso IO.File.ReadAllText(shortcut).Contains(folder), 60))
                Assert.Equal("TargetPath=" & folder & "\IntraSell_RemoteControl.exe" & vbLf & "WorkingDirectory=" & folder & vbLf, IO.File.ReadAllText(shortcut))
            Finally
                starter.Kill()
            End Try
        End Using
    End Sub

End Class

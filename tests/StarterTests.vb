Imports System.Reflection
Imports Microsoft.Win32

''' <summary>The starter window's jobs, driven through its buttons and menu.</summary>
Public Class StarterTests

    ''' <summary>The name of the Run value: the starter's product name.</summary>
    Private Shared ReadOnly Product As String = GetType(Starter).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product

    Private Shared Function Shortcut(title As String) As String
        Return IO.File.ReadAllText(Path.Combine(Desktop, title & ".lnk"))
    End Function

    <Fact>
    Public Sub Start_ChecksForUpdatesAtOnceAndStartsIntraSell()
        Using window As New StarterWindow
            Assert.Contains("Prüfe für neue Versionen", window.Log)
            Assert.Contains("Aktuelles Verzeichnis: " & window.Folder, window.Log)
            Assert.Contains("IntraSell Update abgeschlossen.", window.Log)
            window.AssertStarted("IntraSell_Net.exe")
        End Using
    End Sub

    <Fact>
    Public Sub Start_PutsBothShortcutsOnTheDesktop()
        Using window As New StarterWindow
            Dim folder As String = Application.StartupPath
            Assert.Equal("TargetPath=" & folder & "\IntraSell_Net_Starter.exe" & vbLf & "WorkingDirectory=" & folder & vbLf, Shortcut("IntraSell Starter"))
            Assert.Contains("TargetPath=" & folder & "\IntraSell_RemoteControl.exe", Shortcut("IntraSell RemoteSupport"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateButton_SameVersion_DownloadsNothing()
        Using window As New StarterWindow
            IO.File.WriteAllText("MySql.Data.dll", "lokal")
            window.Form.ButtonCheckUpdates.PerformClick()
            Assert.True(WaitFor(Function() window.Checks() = 2), window.Log)
            Assert.Equal("lokal", IO.File.ReadAllText("MySql.Data.dll"))
        End Using
    End Sub

    <Fact>
    Public Sub IntraSellButton_StartsOnlyWithAllFiles()
        Using window As New StarterWindow("MySql.Data.dll")
            Assert.Contains("Es fehlen Dateien. Kann IntraSell nicht starten.", window.Log)
            IO.File.Copy(Path.Combine(Served, "MySql.Data.dll"), "MySql.Data.dll")
            window.Form.ButtonStartIS.PerformClick()
            window.AssertStarted("IntraSell_Net.exe")
            Assert.Equal(100, window.Form.ProgressBarDownload.Value)
            Assert.False(window.Form.TimerProgress.Enabled)
            Assert.Contains("TargetPath=" & Application.StartupPath & "\IntraSell_Net.exe", Shortcut("IntraSell"))
        End Using
    End Sub

    <Fact>
    Public Sub Autostart_SetOnStart_RemovedByMenu()
        Using window As New StarterWindow
            Using run = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
                Assert.Equal("""" & Application.ExecutablePath & """", run.GetValue(Product))
            End Using
            window.Form.AutostartDeaktivierenToolStripMenuItem.PerformClick()
            window.Form.AutostartDeaktivierenToolStripMenuItem.PerformClick()
            Using run = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
                Assert.Null(run.GetValue(Product))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RemoteSupportButton_StartsRemoteControl()
        Using window As New StarterWindow("IntraSell_Net.exe")
            window.Form.ButtonRemoteSupport.PerformClick()
            window.AssertStarted("IntraSell_RemoteControl.exe")
        End Using
    End Sub

    <Fact>
    Public Sub OnlineOrdersMenu_StartsVIPSync()
        Using window As New StarterWindow("IntraSell_Net.exe")
            window.Form.IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem.PerformClick()
            window.AssertStarted("VIPSync.exe")
        End Using
    End Sub

    <Fact>
    Public Sub EndMenu_ClosesTheWindow()
        Using window As New StarterWindow
            window.Form.BeendenToolStripMenuItem.PerformClick()
            Assert.True(window.Form.IsDisposed)
        End Using
    End Sub

End Class

Imports System.Net.Sockets

''' <summary>The update check against the update-server stand-in.</summary>
Public Class UpdateTests
    Implements IDisposable

    Private ReadOnly Log As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly Progress As New Concurrent.ConcurrentQueue(Of String)
    Private Ready As Integer

    Public Sub New()
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        AddHandler ModuleLog.Log, Sub(line) Log.Enqueue(line)
        AddHandler ClassUpdateInBackground.UpdateProgress, Sub(share, file) Progress.Enqueue(share & " " & file)
        AddHandler ClassUpdateInBackground.UpdateReady, Sub() Ready += 1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DetachHandlers()
    End Sub

    <Fact>
    Public Sub NewVersion_DownloadsEveryFileWithProgressAndLog()
        Dim folder As String = InstallFolder("IntraSell_DLL.dll", "MySql.Data.dll")
        IO.File.WriteAllLines("version.txt", {"2026.01.01", "IntraSell_Net.exe"})
        IO.File.WriteAllText("IntraSell_Net_Base.dll", "alt")
        ClassUpdateInBackground.CheckUpdates()
        Assert.True(WaitFor(Function() Ready = 1), String.Join(vbLf, Log))
        Dim files As String() = IO.File.ReadAllLines(Path.Combine(Served, "version.txt")).Skip(1).ToArray()
        For Each file In files.Concat({"version.txt"})
            Assert.Equal(IO.File.ReadAllText(Path.Combine(Served, file)), IO.File.ReadAllText(Path.Combine(folder, file)))
        Next
        Assert.Equal({"17 IntraSell_Net.exe", "33 IntraSell_DLL.dll", "50 IntraSell_Net_Base.dll", "67 MySql.Data.dll", "83 VIPSync.exe", "100 IntraSell_RemoteControl.exe"}, Progress)
        Assert.Equal(files.Select(Function(file) "Lade " & file), Log.Where(Function(line) line.StartsWith("Lade ")))
    End Sub

    <Fact>
    Public Sub SameVersion_DownloadsNothingAndIsReady()
        InstallFolder("MySql.Data.dll")
        ClassUpdateInBackground.CheckUpdates()
        Assert.True(WaitFor(Function() Ready = 1), String.Join(vbLf, Log))
        Assert.False(IO.File.Exists("MySql.Data.dll"))
        Assert.Empty(Progress)
    End Sub

    <Fact>
    Public Sub NoServer_LogsWhyAndIsNotReady()
        InstallFolder()
        Dim listener As New TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim url As String = "http://localhost:" & CType(listener.LocalEndpoint, Net.IPEndPoint).Port & "/"
        listener.Stop()
        Dim settings = Global.IntraSell_Net_Starter.My.MySettings.Default
        Dim saved As String = settings.UpdateUrl
        settings("UpdateUrl") = url
        Try
            ClassUpdateInBackground.CheckUpdates()
            Assert.True(WaitFor(Function() Log.Any(Function(line) line.StartsWith("Update fehlgeschlagen (" & url & "version.txt): "))))
            WaitFor(Function() Ready > 0, 1)
            Assert.Equal(0, Ready)
        Finally
            settings("UpdateUrl") = saved
        End Try
    End Sub

End Class

' A launcher form that, on load, either copies itself into a fixed install folder and starts that
' copy, or hooks up logging and background-update events and starts an update check. When the
' update reports ready, or the start button is pressed, it checks that the main executable and
' three DLLs exist in the current directory, then launches the main program maximized and creates
' its shortcut. Progress and log events are passed onto the UI thread through Invoke. Autostart
' and the two shortcuts are set on each load that gets past the relocation step, including when
' the form has just been asked to close.
Partial Public Class Starter
    ''' <summary>
    ''' Used as the folder to create, the copy target and the new working directory when relocating.
    ''' </summary>
    Const InstallationsVerzeichnis As String = "c:\IntraSell.Net"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()
    End Sub

    Private Sub Starter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Close does not leave this method, so after relocating, the code below still sets
            ' autostart and shortcuts, but registers no handlers and runs no update.
            Dim TerminateStarter As Boolean = CheckIfInDownloads()
            If TerminateStarter Then
                Try
                    Close()
                Catch ex As Exception

                End Try
            End If
            If Not TerminateStarter Then
                ' The resolver is registered before the log and update modules are referenced, so
                ' assemblies embedded as resources can be found when they are first needed.
                LoadAssemblyFromRessources()
                AddHandler ModuleLog.Log, AddressOf LogEvent

                AddHandler ClassUpdateInBackground.UpdateReady, AddressOf IntraSellUpdateReady
                AddHandler ClassUpdateInBackground.UpdateProgress, AddressOf IntraSellUpdateProgress

                ' Fixed before the update check because the later file checks and Shell calls use
                ' relative names resolved against this directory.
                FixCurrentDirectory()
                ModuleLog.WriteStarterLog("Prüfe für neue Versionen")
                ClassUpdateInBackground.CheckUpdates()
            End If

            SetAutostart(True)
            CreateShortCut("IntraSell_Net_Starter.exe", "IntraSell Starter")
            CreateShortCut("IntraSell_RemoteControl.exe", "IntraSell RemoteSupport")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub FixCurrentDirectory()
        Dim strCurrentDir As String = Environment.CurrentDirectory
        ModuleLog.WriteStarterLog("Aktuelles Verzeichnis: " & strCurrentDir)
        ' A case-insensitive substring test, so any path containing "windows" triggers the reset.
        If strCurrentDir.ToLower.Contains("windows") Then
            Dim strExeFilePath As String = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
            Dim uripath As Uri = New Uri(strExeFilePath)
            ' CodeBase is a file URI; LocalPath turns it into a path, and removing the exe name
            ' leaves its folder, e.g. c:\IntraSell.Net\IntraSell_Net_Starter.exe becomes
            ' c:\IntraSell.Net. Replace is case-sensitive and strips only that exact name.
            Dim strNewCurDir As String = IO.Path.GetFullPath(uripath.LocalPath).Replace("\IntraSell_Net_Starter.exe", "")
            IO.Directory.SetCurrentDirectory(strNewCurDir)
            strCurrentDir = Environment.CurrentDirectory
            ModuleLog.WriteStarterLog("Neues Aktuelles Verzeichnis: " & strCurrentDir)
        End If
    End Sub

    Private Function CheckIfInDownloads() As Boolean
        Dim curDir As String = Environment.CurrentDirectory
        ' Both tests are case-sensitive substring matches on the working directory.
        If curDir.Contains("Downloads") OrElse curDir.Contains("Desktop") Then
            MsgBox("IntraSell wird in Verzeichnis [c:\IntraSell.Net] installiert.", MsgBoxStyle.Information, "IntraSell")
            If Not IO.Directory.Exists(InstallationsVerzeichnis) Then IO.Directory.CreateDirectory(InstallationsVerzeichnis)
            Dim InstallationsDatei As String = InstallationsVerzeichnis & "\IntraSell_Net_Starter.exe"
            Try
                ' Delete errors are ignored; if the old file remains, the Copy below throws
                ' because it does not overwrite, and Starter_Load shows the message.
                IO.File.Delete(InstallationsDatei)
            Catch ex As Exception

            End Try
            ' The relative source name is resolved against the current Downloads or Desktop
            ' folder, so this must run before the directory change.
            IO.File.Copy("IntraSell_Net_Starter.exe", InstallationsDatei)
            IO.Directory.SetCurrentDirectory(InstallationsVerzeichnis)
            ' The started copy inherits the working directory just set.
            Shell(InstallationsDatei)
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub LoadAssemblyFromRessources()
        Try
            AddHandler AppDomain.CurrentDomain.AssemblyResolve,
                Function(sender As Object, args As ResolveEventArgs)
                    ' Builds the resource name from the simple assembly name, e.g. a request for
                    ' "MySql.Data, Version=…" looks for "IntraSell_Net_Starter.MySql.Data.dll";
                    ' returning Nothing lets resolution fail normally.
                    Dim ResourceName = "IntraSell_Net_Starter." & New Reflection.AssemblyName(args.Name).Name & ".dll"

                    Using Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(ResourceName)
                        If Stream Is Nothing Then Return Nothing
                        Dim AssemblyData = New Byte(Stream.Length - 1) {}
                        Stream.Read(AssemblyData, 0, AssemblyData.Length)
                        Return Reflection.Assembly.Load(AssemblyData)
                    End Using
                End Function
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    Private Sub IntraSellUpdateReady()
        Try
            ModuleLog.WriteStarterLog("IntraSell Update abgeschlossen.")
            ProgressBarDownload.Invoke(Sub()
                                           ProgressBarDownload.Value = 100
                                       End Sub)
            ' All four files must exist relative to the current directory; otherwise only a log
            ' line is written and nothing starts.
            If IO.File.Exists("IntraSell_Net.exe") AndAlso
               IO.File.Exists("IntraSell_DLL.dll") AndAlso
               IO.File.Exists("IntraSell_Net_Base.dll") AndAlso
               IO.File.Exists("MySql.Data.dll") Then
                Shell("IntraSell_Net.exe", AppWinStyle.MaximizedFocus)
                TimerProgress.Enabled = False

                CreateShortCut("IntraSell_Net.exe", "IntraSell")
            Else
                ModuleLog.WriteStarterLog("Es fehlen Dateien. Kann IntraSell nicht starten.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Setting Value throws if progress lies outside the bar's Minimum to Maximum range.
    ''' </summary>
    Private Sub IntraSellUpdateProgress(progress As Integer, filename As String)
        ProgressBarDownload.Invoke(Sub()
                                       ProgressBarDownload.Value = progress
                                   End Sub)
    End Sub

    Public Sub LogEvent(log As String)
        Try
            TextBoxLog.Invoke(Sub()
                                  TextBoxLog.AppendText(vbCrLf & log)
                                  ' DoEvents lets the text box repaint while the appended line is
                                  ' still being processed.
                                  Application.DoEvents()
                              End Sub)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub ButtonCheckUpdates_Click(sender As Object, e As EventArgs) Handles ButtonCheckUpdates.Click
        Try
            ModuleLog.WriteStarterLog("Prüfe für neue Versionen")
            ClassUpdateInBackground.CheckUpdates()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ButtonStartIS_Click(sender As Object, e As EventArgs) Handles ButtonStartIS.Click
        Try
            ' Reuses the ready handler, so the same file check applies without waiting for an
            ' update.
            IntraSellUpdateReady()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub AutostartDeaktivierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutostartDeaktivierenToolStripMenuItem.Click
        Try
            ' Load calls SetAutostart(True) on each start, so this lasts only until the next
            ' launch.
            SetAutostart(False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeendenToolStripMenuItem.Click
        Close()
    End Sub

    Private Sub IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem.Click
        Try
            ' Resolved against the current directory, like the other relative Shell calls.
            Shell("VIPSync.exe", AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ButtonRemoteSupport_Click(sender As Object, e As EventArgs) Handles ButtonRemoteSupport.Click
        Try
            Shell("IntraSell_RemoteControl.exe", AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class 'Starter

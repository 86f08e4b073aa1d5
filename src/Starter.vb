''' <summary>
''' A starter form that installs itself, keeps the application files current and launches the main
''' executable. On load it checks whether it runs from a Downloads or Desktop folder; if so it
''' copies itself into the fixed installation folder, starts that copy and closes. Otherwise it
''' registers a resolver for assemblies embedded as resources, wires the background updater's log,
''' progress and ready events to UI handlers, corrects the working directory and starts an update
''' check. When the ready event arrives, the main executable is launched only if its required files
''' are present. Every file lookup and launch uses relative names, so all of them depend on the
''' working directory being the installation folder.
''' </summary>
Public Class Starter
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   IntraSell Net - Base Version
    Const InstallationsVerzeichnis = "c:\IntraSell.Net"

    Dim Progress As Decimal = 0

    ''' <summary>
    ''' Autostart and the two shortcuts are set up after the branch, so they also run when this
    ''' instance is about to close for a relocation.
    ''' </summary>
    Private Sub Starter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Dim ExitDueDownloads As Boolean = CheckIfInDownloads()
            ' exit if starting in DESKTOP or DOWNLOADS
            If ExitDueDownloads Then
                Try
                    ' Any exception thrown while closing from inside Load is swallowed here.
                    Me.Close()
                Catch ex As Exception
                End Try
            End If

            If Not ExitDueDownloads Then
                ' Registered before the updater is used, so any later assembly lookup that fails
                ' on disk can fall back to the embedded resources.
                LoadAssemblyFromRessources()

                ' Log erzeugen
                AddHandler Log, AddressOf LogEvent

                ' Update Ready laden
                AddHandler ClassUpdateInBackground.UpdateReady, AddressOf IntraSellUpdateReady

                ' Update Progress laden
                AddHandler ClassUpdateInBackground.UpdateProgress, AddressOf IntraSellUpdateProgress

                ' Fix aktuelles Verzeichnis sonst wir Shortcut auf Strater verwirrt ...
                FixCurrentDirectory()

                ' Update prüfen 
                WriteStarterLog("Prüfe für neue Versionen")
                ' The check returns through events: progress and completion arrive in
                ' IntraSellUpdateProgress and IntraSellUpdateReady, which use Invoke to reach the
                ' controls.
                ClassUpdateInBackground.CheckUpdates()
            End If

            ' Autostart einrichten
            SetAutostart(True)

            ' Shortcuts im Startmenü anlegen
            CreateShortCut("IntraSell_Net_Starter.exe", "IntraSell Starter")
            CreateShortCut("IntraSell_RemoteControl.exe", "IntraSell RemoteSupport")

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Klicken wird IntraSell gestartet sonst ist bei shortcut strater im Installationverzeichnis  
    ''' </summary>
    Private Sub FixCurrentDirectory()
        ' A shortcut can start the process with a system folder as its working directory. Any path
        ' containing "windows" in any letter case, such as C:\Windows\System32, is replaced by the
        ' exe's own folder. For example, c:\IntraSell.Net\IntraSell_Net_Starter.exe becomes
        ' c:\IntraSell.Net.
        Dim strCurrentDir As String = Environment.CurrentDirectory
        WriteStarterLog("Aktuelles Verzeichnis: " & strCurrentDir)
        If strCurrentDir.ToLower.Contains("windows") Then
            Dim codeBase As String = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
            Dim exePath As String = IO.Path.GetFullPath((New Uri(codeBase)).LocalPath)
            Dim strNewCurDir As String = exePath.Replace("\IntraSell_Net_Starter.exe", "")
            IO.Directory.SetCurrentDirectory(strNewCurDir)
            strCurrentDir = Environment.CurrentDirectory
            WriteStarterLog("Neues Aktuelles Verzeichnis: " & strCurrentDir)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after relocating; the substring test is case-sensitive and matches
    ''' anywhere in the path. The copy below reads the exe by relative name, so the working
    ''' directory must still be the folder it was started from.
    ''' </summary>
    Private Function CheckIfInDownloads() As Boolean
        ' Hole aktuelles Directory
        Dim curDir As String = Environment.CurrentDirectory
        CheckIfInDownloads = False
        ' Check ob im Downloads oder im Desktop  
        If (curDir.Contains("Downloads") OrElse curDir.Contains("Desktop")) Then
            MsgBox("IntraSell wird in Verzeichnis [c:\IntraSell.Net] installiert.", MsgBoxStyle.Information, "IntraSell")
            ' Wenn Installationsverzeichnis nicht exisitert anlegen 
            If Not IO.Directory.Exists(InstallationsVerzeichnis) Then
                IO.Directory.CreateDirectory(InstallationsVerzeichnis)
            End If
            ' Kopiere starter ins Instalationsverzeichnis  und starte
            Dim strDest As String = InstallationsVerzeichnis & "\IntraSell_Net_Starter.exe"
            ' Deletion errors are ignored. File.Copy does not overwrite, so if an old copy
            ' survives, Copy throws and Load shows the message.
            Try
                ' Alte Version löschen       
                System.IO.File.Delete(strDest)
            Catch ex As Exception
            End Try
            IO.File.Copy("IntraSell_Net_Starter.exe", strDest)
            ' Wechsele auf INSTALLATION VERZEICHNIS
            System.IO.Directory.SetCurrentDirectory(InstallationsVerzeichnis)
            ' Starte NEUEN STARTER
            Shell(strDest, AppWinStyle.NormalFocus)
            ' True makes Load close this instance and skip all update wiring.
            Return True
        End If
    End Function

    ''' <summary>
    ''' HAndling if assemblies are stored as ressources
    ''' </summary>
    Public Sub LoadAssemblyFromRessources()
        Try
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, Function(sender As Object, args As ResolveEventArgs) As System.Reflection.Assembly
                                                                    Dim resourceName As String = "IntraSell_Net_Starter." + New System.Reflection.AssemblyName(args.Name).Name + ".dll"
                                                                    Using stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
                                                                        If stream Is Nothing Then Return Nothing
                                                                        ' The array's upper bound is the length minus one,
                                                                        ' so the buffer holds exactly stream.Length bytes.
                                                                        Dim bin As Byte() = New Byte(CInt(stream.Length) - 1) {}
                                                                        stream.Read(bin, 0, bin.Length)
                                                                        Return System.Reflection.Assembly.Load(bin)
                                                                    End Using
                                                                End Function
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Reached both from the updater's ready event and from the start button. The progress bar is
    ''' set through Invoke because the event may come from a background thread.
    ''' </summary>
    Private Sub IntraSellUpdateReady()
        Try
            WriteStarterLog("IntraSell Update abgeschlossen.")
            ' Progress Bar ans 100% setzen 
            ProgressBarDownload.Invoke(Sub() ProgressBarDownload.Value = 100)
            'Start IntraSell_Net.exe
            ' If File Exists all
            If System.IO.File.Exists("IntraSell_Net.exe") AndAlso System.IO.File.Exists("IntraSell_DLL.dll") AndAlso System.IO.File.Exists("IntraSell_Net_Base.dll") AndAlso System.IO.File.Exists("MySql.Data.dll") Then
                ' The timer is stopped and a shortcut is created only after a successful launch.
                ' When a file is missing, only the log line is written.
                Shell("IntraSell_Net.exe", AppWinStyle.MaximizedFocus)
                ' Timer stop     
                TimerProgress.Enabled = False
                ' Ceeate Shortcut 
                CreateShortCut("IntraSell_Net.exe", "IntraSell")
            Else
                WriteStarterLog("Es fehlen Dateien. Kann IntraSell nicht starten.")
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub IntraSellUpdateProgress(progress As Integer, filename As String)

        ' Set Progress on bar
        Try
            ' A value outside the bar's Minimum–Maximum range throws inside Invoke; the exception
            ' is swallowed, so the bar keeps its last value.
            ProgressBarDownload.Invoke(Sub() ProgressBarDownload.Value = progress)
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' LogEvent delivers messages to log from inside backgroundworker
    ''' </summary>
    Public Sub LogEvent(log As String)
        Try
            ' Each message goes on its own line. DoEvents lets the box repaint while the UI thread
            ' is busy.
            TextBoxLog.Invoke(Sub()
                                  TextBoxLog.AppendText(vbCrLf & log)
                                  System.Windows.Forms.Application.DoEvents()
                              End Sub)
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub ButtonCheckUpdates_Click(sender As Object, e As EventArgs) Handles ButtonCheckUpdates.Click
        Try
            ' Update prüfen 
            WriteStarterLog("Prüfe für neue Versionen")
            ' The same check as on load, so progress and completion go through the same handlers.
            ClassUpdateInBackground.CheckUpdates()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ButtonStartIS_Click(sender As Object, e As EventArgs) Handles ButtonStartIS.Click
        Try
            ' Reuses the ready handler, so a manual start obeys the same four-file check and also
            ' sets the bar to 100.
            IntraSellUpdateReady()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub AutostartDeaktivierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutostartDeaktivierenToolStripMenuItem.Click
        Try
            ' Only turns autostart off; the next load turns it back on through SetAutostart(True).
            SetAutostart(False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem.Click
        Try
            ' The executable name is relative, so it is found by the normal process search, which
            ' includes the working directory fixed at load.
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

    Private Sub PictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox1.DoubleClick
        Try
            ' Double-clicking the picture sets the desktop background to the named image with the
            ' Fill style.
            WallpaperHelper.SetWallpaper("TALSAVIK_HOME.png", WallpaperHelper.WallpaperStyle.Fill)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class

Imports System.ComponentModel
Imports System.IO
Imports System.Net

''' <summary>
''' Checks the update server in a background worker and downloads a new version into the current
''' folder. The server's version.txt holds the version in its first line and one file to download
''' on each further line.
''' </summary>
Public Class ClassUpdateInBackground

    Const VersionFile As String = "version.txt"

    ''' <summary>
    ''' Raised when the current folder holds the newest version, on the thread that called
    ''' CheckUpdates when it has a message loop. Not raised when the update failed.
    ''' </summary>
    Public Shared Event UpdateReady()

    ''' <summary>
    ''' Raised from the background worker after each download with the share of files done (0 to 100).
    ''' </summary>
    Public Shared Event UpdateProgress(progress As Integer, filename As String)

    Public Shared Sub CheckUpdates()
        Dim Worker As New BackgroundWorker
        AddHandler Worker.DoWork, AddressOf DownloadUpdates
        AddHandler Worker.RunWorkerCompleted, AddressOf UpdatesDone
        Worker.RunWorkerAsync()
    End Sub

    Private Shared Sub DownloadUpdates(sender As Object, e As DoWorkEventArgs)
        Dim Url As String = My.Settings.UpdateUrl & VersionFile
        Try
            Using Client As New WebClient
                Dim ServerList As String = Client.DownloadString(Url)
                Dim Lines As String() = ServerList.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim ServerVersion As String = Lines(0).Trim
                Dim LocalVersion As String = ""
                If File.Exists(VersionFile) Then LocalVersion = File.ReadAllLines(VersionFile).FirstOrDefault
                If ServerVersion = Trim(LocalVersion) Then
                    WriteStarterLog("Keine neue Version vorhanden (" & ServerVersion & ").")
                Else
                    WriteStarterLog("Neue Version " & ServerVersion & " wird geladen.")
                    For i As Integer = 1 To Lines.Length - 1
                        Dim FileName As String = Lines(i).Trim
                        Url = My.Settings.UpdateUrl & FileName
                        WriteStarterLog("Lade " & FileName)
                        Client.DownloadFile(Url, FileName)
                        RaiseEvent UpdateProgress(CInt(i * 100 / (Lines.Length - 1)), FileName)
                    Next
                    File.WriteAllText(VersionFile, ServerList)
                End If
            End Using
            e.Result = True
        Catch ex As Exception
            WriteStarterLog("Update fehlgeschlagen (" & Url & "): " & ex.Message)
            e.Result = False
        End Try
    End Sub

    Private Shared Sub UpdatesDone(sender As Object, e As RunWorkerCompletedEventArgs)
        If CBool(e.Result) Then RaiseEvent UpdateReady()
    End Sub

End Class

' Sets and reads the current user's desktop wallpaper. SetWallpaper checks the path and has
' ApplyStyle write the chosen layout into the Control Panel\Desktop registry key. It then calls
' Win32 SystemParametersInfo with flags that save the change and broadcast it. ApplyStyle runs
' before that call, so the style values are already in place when the wallpaper is applied.
' GetCurrentWallpaper reads the WallPaper value from the same key.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

''' <summary>
''' Exposes a simple API to update the desktop wallpaper used by the current user.
''' </summary>
Public Module WallpaperHelper

    Public Enum WallpaperStyle
        Fill
        Fit
        Stretch
        Tile
        Center
        Span
    End Enum

    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE As Integer = &H1
    Private Const SPIF_SENDWININICHANGE As Integer = &H2

    <DllImport("user32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Function SystemParametersInfo(uAction As Integer, uParam As Integer, lpvParam As String, fuWinIni As Integer) As Integer
    End Function

    Public Sub SetWallpaper(imagePath As String, Optional style As WallpaperStyle = WallpaperStyle.Fill)
        If String.IsNullOrWhiteSpace(imagePath) Then
            Throw New ArgumentException("Image path must not be empty.", NameOf(imagePath))
        End If

        ' Relative paths are resolved against the current directory, because the system call
        ' receives this string unchanged.
        Dim absolutePath = Path.GetFullPath(imagePath)

        If Not File.Exists(absolutePath) Then
            Throw New FileNotFoundException("Wallpaper image not found.", absolutePath)
        End If

        ApplyStyle(style)

        Dim result = SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, absolutePath, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)

        ' Zero means failure. Because the import sets SetLastError, GetLastWin32Error can report
        ' the cause.
        If result = 0 Then
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If
    End Sub

    Public Function GetCurrentWallpaper() As String
        Using desktopKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", False)
            ' Returns an empty string when the key or the value is missing or is not a string.
            Return If(TryCast(desktopKey?.GetValue("WallPaper"), String), String.Empty)
        End Using
    End Function

    Private Sub ApplyStyle(style As WallpaperStyle)
        Dim wallpaperStyleValue As String
        Dim tileWallpaperValue As String = "0"

        ' Maps each style to its registry strings. Only Tile sets TileWallpaper to 1, and any
        ' value outside the enum falls back to the Fill setting.
        Select Case style
            Case WallpaperStyle.Fill
                wallpaperStyleValue = "10"
            Case WallpaperStyle.Fit
                wallpaperStyleValue = "6"
            Case WallpaperStyle.Stretch
                wallpaperStyleValue = "2"
            Case WallpaperStyle.Tile
                wallpaperStyleValue = "0"
                tileWallpaperValue = "1"
            Case WallpaperStyle.Center
                wallpaperStyleValue = "0"
            Case WallpaperStyle.Span
                wallpaperStyleValue = "22"
            Case Else
                wallpaperStyleValue = "10"
        End Select

        Using desktopKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            ' If the key cannot be opened, the style is skipped without an error, and the
            ' wallpaper is still set afterwards.
            If desktopKey Is Nothing Then
                Return
            End If

            desktopKey.SetValue("WallpaperStyle", wallpaperStyleValue, RegistryValueKind.String)
            desktopKey.SetValue("TileWallpaper", tileWallpaperValue, RegistryValueKind.String)
        End Using
    End Sub

End Module

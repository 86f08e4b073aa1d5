' Stand-in for the Windows Script Host object model (IWshRuntimeLibrary), a Windows COM library:
' only the members the starter calls. Save writes a small text file at the .lnk path that holds
' the target and the working directory.
Namespace IWshRuntimeLibrary

    Public Interface IWshShortcut
        Property TargetPath As String
        Property WorkingDirectory As String
        Sub Save()
    End Interface

    Public Class WshShell
        Public Function CreateShortcut(PathLink As String) As IWshShortcut
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Friend Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly PathLink As String

        Public Sub New(PathLink As String)
            Me.PathLink = PathLink
        End Sub

        Public Property TargetPath As String Implements IWshShortcut.TargetPath
        Public Property WorkingDirectory As String Implements IWshShortcut.WorkingDirectory

        Public Sub Save() Implements IWshShortcut.Save
            System.IO.File.WriteAllLines(PathLink, {"TargetPath=" & TargetPath, "WorkingDirectory=" & WorkingDirectory})
        End Sub
    End Class

End Namespace

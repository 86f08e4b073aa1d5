''' <summary>
''' Deletes a folder tree through the Scripting.FileSystemObject COM component and reports the
''' outcome as a Boolean instead of throwing.
''' </summary>
Module ModuleDos
    Public Function KillFolder(FullPath As String) As Boolean
        Try
            Dim oFS
            oFS = CreateObject("Scripting.FileSystemObject")
            ' The trailing backslash is removed before the existence check, and a folder that does
            ' not exist counts as success.
            If Right(FullPath, 1) = "\" Then FullPath = Left(FullPath, Len(FullPath) - 1)
            If oFS.FolderExists(FullPath) Then
                oFS.DeleteFolder(FullPath, True)
                KillFolder = (Err.Number = 0) And (oFS.FolderExists(FullPath) = False)
            Else
                KillFolder = True
            End If
        Catch
            KillFolder = False
        End Try
    End Function
End Module

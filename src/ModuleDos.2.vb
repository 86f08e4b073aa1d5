''' <summary>
''' Deletes a folder tree through the late-bound Scripting.FileSystemObject and reports whether the
''' folder is gone afterward.
''' </summary>
Module ModuleDos
    Public Function KillFolder(ByVal FullPath As String) As Boolean
        Try
            Dim fso
            fso = CreateObject("Scripting.FileSystemObject")
            ' One trailing backslash is stripped, so "C:\Temp\" is checked and deleted as
            ' "C:\Temp".
            If Right(FullPath, 1) = "\" Then FullPath = Left(FullPath, Len(FullPath) - 1)
            If fso.FolderExists(FullPath) Then
                fso.DeleteFolder(FullPath, True)
                KillFolder = (Err.Number = 0 And fso.FolderExists(FullPath) = False)
            Else
                KillFolder = True
            End If
        Catch ex As Exception
            KillFolder = False
        End Try
    End Function

End Module

' Stand-in for Scripting.FileSystemObject (the Windows Scripting Runtime, a COM library): only the
' members the starter calls. CreateObject("Scripting.FileSystemObject") finds it by its ProgId.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        Public Function FolderExists(FolderSpec As String) As Boolean
            Return Directory.Exists(FolderSpec)
        End Function

        Public Sub DeleteFolder(FolderSpec As String, Optional Force As Boolean = False)
            ' Force also deletes read-only files.
            If Force Then
                For Each FileName In Directory.GetFiles(FolderSpec, "*", SearchOption.AllDirectories)
                    File.SetAttributes(FileName, FileAttributes.Normal)
                Next
            End If
            Directory.Delete(FolderSpec, True)
        End Sub

    End Class

End Namespace

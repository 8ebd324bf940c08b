' Stand-in for VB's Rename where the OS is not Windows: Mono's refuses any existing target, even
' the file itself, which the program renames onto itself to see whether it is open elsewhere
' (CommonClass.CheckOutputFile). As on Windows, renaming a file onto itself succeeds unless the
' file is in use.
Imports System.IO

Public Module FileRename

    Public Sub Rename(ByVal OldPath As String, ByVal NewPath As String)
        If Path.GetFullPath(OldPath) = Path.GetFullPath(NewPath) AndAlso File.Exists(OldPath) Then
            Using objStream As New FileStream(OldPath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
        Else
            Microsoft.VisualBasic.FileSystem.Rename(OldPath, NewPath)
        End If
    End Sub

End Module

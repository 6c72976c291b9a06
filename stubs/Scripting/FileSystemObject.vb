' Stand-in for the Windows Scripting runtime's FileSystemObject (a COM library that can't be had
' here). It holds only the members that MineBack calls.
Namespace Scripting
    Public Class FileSystemObject

        ''' <summary>
        ''' Copies the files and subfolders of Source, recursively, into Destination, creating it.
        ''' An existing file is overwritten only when OverWriteFiles is set; otherwise it is an error.
        ''' </summary>
        Public Sub CopyFolder(Source As String, Destination As String, Optional OverWriteFiles As Boolean = True)
            IO.Directory.CreateDirectory(Destination)
            For Each strFile As String In IO.Directory.GetFiles(Source)
                IO.File.Copy(strFile, IO.Path.Combine(Destination, IO.Path.GetFileName(strFile)), OverWriteFiles)
            Next
            For Each strFolder As String In IO.Directory.GetDirectories(Source)
                CopyFolder(strFolder, IO.Path.Combine(Destination, IO.Path.GetFileName(strFolder)), OverWriteFiles)
            Next
        End Sub

        ''' <summary>
        ''' Removes the folder with all that it holds.
        ''' </summary>
        Public Sub DeleteFolder(FolderSpec As String, Optional Force As Boolean = False)
            IO.Directory.Delete(FolderSpec, True)
        End Sub

    End Class
End Namespace

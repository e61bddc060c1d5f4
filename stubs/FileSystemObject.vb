' Stand-in for the Windows script runtime's Scripting.FileSystemObject: the two calls MenuSetup
' makes, on real files.

Namespace Scripting

    <ProgId("Scripting.FileSystemObject")> Public Class FileSystemObject

        ' force would also delete a read-only file; deleting a missing file raises, as on Windows.
        Public Sub DeleteFile(ByVal path As String, Optional ByVal force As Boolean = False)
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Fichier introuvable", path)
            If force Then IO.File.SetAttributes(path, IO.FileAttributes.Normal)
            IO.File.Delete(path)
        End Sub

        Public Sub CopyFile(ByVal source As String, ByVal destination As String)
            IO.File.Copy(source, destination, True)
        End Sub

    End Class

End Namespace

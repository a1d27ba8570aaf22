Public Module MainMode

    ''' <summary>
    ''' Deletes the folder and everything in it, read-only files included.
    ''' </summary>
    Public Sub DeleteDirectoryForce(path As String)
        For Each f As String In IO.Directory.GetFiles(path, "*", IO.SearchOption.AllDirectories)
            IO.File.SetAttributes(f, IO.FileAttributes.Normal)
        Next
        IO.Directory.Delete(path, True)
    End Sub

End Module

' Stand-in for Visual Basic's CurDir(drive), which fails here with "Drive 'C' not found.": this
' machine has no drives, so every drive's current folder is the process's current folder.
Public Module DriveFolders

    Public Function CurDir(ByVal Drive As Char) As String
        Return IO.Directory.GetCurrentDirectory()
    End Function

End Module

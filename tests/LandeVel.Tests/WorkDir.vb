''' <summary>
''' The program reads and writes under its working directory (CurDir), so each test runs in a
''' fresh one.
''' </summary>
Friend Module WorkDir
    Function NewWorkDir() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "landevel-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ChDir(dir)
        Return dir
    End Function
End Module

''' <summary>
''' The program reads and writes under its working directory (CurDir), so each test runs in a
''' fresh one holding a copy of the shipped data\Database1.sql, from which the database is made.
''' </summary>
Friend Module WorkDir
    Function NewWorkDir() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "landevel-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "data"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "Database1.sql"), Path.Combine(dir, "data", "Database1.sql"))
        ChDir(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Opens the main window as the program's start does, through its default instance.
    ''' </summary>
    Function ShowMain() As Global.LandeVel.frmMain
        Dim main As Global.LandeVel.frmMain = Global.LandeVel.My.Forms.frmMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Function ListedWords(ByVal main As Global.LandeVel.frmMain) As String()
        Return main.listWords.Items.Cast(Of Object)().Select(Function(item) main.listWords.GetItemText(item)).ToArray()
    End Function

    Function ListedDictionaries(ByVal main As Global.LandeVel.frmMain) As String()
        Return main.cboDict.Items.Cast(Of Object)().Select(Function(item) main.cboDict.GetItemText(item)).ToArray()
    End Function
End Module

' Works with folders under the process's current directory: one function reports whether the
' default language file exists and stores its path, and the other creates any missing subfolders.
Imports System.IO

Public Class IOBeldaren
    Dim oRead As System.IO.StreamReader
    Dim sLanguageFile, sDir As String
    Public LanguagePath As String


    Public Function LanguageFileExits() As Boolean
        ' Built from CurDir() on each call, so it follows the current directory at that moment;
        ' LanguagePath is set only when the file exists.
        sLanguageFile = CurDir() & "\lang\lang-default.ini"
        If System.IO.File.Exists(sLanguageFile) Then
            LanguageFileExits = True
            LanguagePath = sLanguageFile
        Else
            LanguageFileExits = False
        End If
    End Function


    Public Sub CheckFolder()
        Dim sPath(4) As String
        Dim i As Integer
        sPath(0) = "data"
        sPath(1) = "dic"
        sPath(2) = "img"
        sPath(3) = "lang"
        For i = 0 To UBound(sPath)
            sDir = CurDir() & "\" & sPath(i)
            If Not Directory.Exists(sDir) Then
                Directory.CreateDirectory(sDir)
            End If
        Next
    End Sub
End Class

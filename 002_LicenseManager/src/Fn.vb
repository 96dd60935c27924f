Imports System.IO

Public Class Fn

    ''' <summary>
    ''' Searches path and all its subfolders for files matching filename and returns the largest
    ''' one's full path, or Nothing when nothing matches.
    ''' </summary>
    Public Shared Function FindFileMaxSize(path As String, filename As String) As String
        If path Is Nothing Then Return Nothing
        Return System.IO.Directory.GetFiles(path, filename, SearchOption.AllDirectories).OrderByDescending(Function(x) (New System.IO.FileInfo(x)).Length).FirstOrDefault
    End Function

End Class

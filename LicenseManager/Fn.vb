Public Class Fn

    Public Shared Function ExePath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location)
    End Function

    Public Shared Function FindFileMaxSize(path As String, filename As String) As String
        ' A drive root is not searched: across a whole drive, folders that deny access make the search throw.
        If path Is Nothing OrElse IO.Path.GetPathRoot(path) = path Then Return Nothing
        Dim f As String() = IO.Directory.GetFiles(path, filename, IO.SearchOption.AllDirectories)
        Return f.OrderByDescending(Function(x) (New IO.FileInfo(x)).Length).FirstOrDefault
    End Function

End Class

' Stand-in for the maker's update service (Autoup.exe), which is not to be had here. It finds
' no update: it appends the arguments it got to Autoup.log beside itself and exits 0.
Module Autoup

    Function Main(ByVal args As String()) As Integer
        ' Started as "...\C1\Autoup.exe", its location keeps the backslashes: turn them into "/".
        Dim strHere As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, "/"c))
        File.AppendAllText(Path.Combine(strHere, "Autoup.log"), _
                           Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & String.Join(" ", args) & Environment.NewLine)
        Return 0
    End Function

End Module

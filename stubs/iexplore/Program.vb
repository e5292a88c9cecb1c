' Stand-in for the handheld's Pocket Internet Explorer (windows\iexplore.exe).
' It opens nothing: it appends the URL it was asked to open (its arguments joined by spaces)
' as one line to iexplore.log beside this .exe, and ends.
Imports System.IO

Module Program
    Sub Main(ByVal args As String())
        ' Started by Mono as "windows\iexplore.exe", the location keeps that backslash.
        Dim exe As String = Reflection.Assembly.GetExecutingAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar)
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(exe), "iexplore.log"), String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module

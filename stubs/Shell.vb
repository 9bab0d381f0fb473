' Stand-in for the Windows shell that Process.Start(folder) asks to show a folder (Mono's
' shell-execute cannot reach it here): it writes the folder's path to the console, in UTF-8.
Public Class Process
    Public Shared Sub Start(ByVal path As String)
        Dim Output As New IO.StreamWriter(Console.OpenStandardOutput(), New Text.UTF8Encoding(False))
        Output.WriteLine(path)
        Output.Flush()
    End Sub
End Class

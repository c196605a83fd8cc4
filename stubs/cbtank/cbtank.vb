' A plain stand-in for cbtank.exe, the game that the editors start from their Test and version
' menus. The game itself can't be had here: this program only tells what it was handed.
'   ver=           prints a version line
'   testch=FILE    (character editor) and teststg=FILE (stage editor): prints the file's first
'                  line and how many lines it has
' Then it exits by itself.
Module cbtank

    Function Main(ByVal args() As String) As Integer
        Dim a, key, path As String
        For Each a In args
            key = Left(a, InStr(a & "=", "=") - 1)
            path = Mid(a, Len(key) + 2)
            Select Case key
                Case "ver"
                    Console.WriteLine("cbtank.exe stand-in, not the game")
                Case "testch", "teststg"
                    ' The editors hand "<folder>\<file>", and Mono's command line drops the
                    ' backslash: the separator is put back where it gives a file that exists.
                    Dim given As String = path
                    Dim cut As Integer = Len(given)
                    Do Until System.IO.File.Exists(path) Or cut <= 1
                        cut -= 1
                        path = Left(given, cut) & "/" & Mid(given, cut + 1)
                    Loop
                    Dim lines() As String = System.IO.File.ReadAllLines(path)
                    Console.WriteLine(key & ": " & path)
                    Console.WriteLine(lines(0))
                    Console.WriteLine(lines.Length & " lines")
                Case Else
                    Console.WriteLine("unknown argument: " & a)
                    Return 1
            End Select
        Next
        Return 0
    End Function

End Module

''' <summary>
''' Stand-in for the sound device, which these machines lack: it plays nothing and writes one line
''' to standard output for each file started and each stop, naming the object and the file.
''' </summary>
Public Module Sound
    Public Sub Play(ByVal uniqName As String, ByVal file As String)
        Console.WriteLine(uniqName & " plays " & file)
    End Sub

    Public Sub [Stop](ByVal uniqName As String, ByVal file As String)
        Console.WriteLine(uniqName & " stops " & file)
    End Sub
End Module

Imports Lorbero.Algorithms
Imports Lorbero.Algorithms.Components

' Usage: LorberoAlgorithmsExample.exe <path> <text>
' Writes the text as the whole log at path; a path that can't be written ends quietly.
Module Program

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: LorberoAlgorithmsExample.exe <path> <text>")
            Return 1
        End If

        Dim writer As IFileWriter = New FileWriter()
        writer.CreateLog(args(0), args(1))
        Return 0
    End Function

End Module

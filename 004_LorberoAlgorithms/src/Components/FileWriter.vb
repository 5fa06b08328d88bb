' Writes log text to a file through the log-writing interface.
Imports System.IO

Namespace Components

    Public Class FileWriter
        Implements IFileWriter

        Public Sub CreateLog(targetPath As String, contents As String) Implements IFileWriter.CreateLog
            Try
                ' Passing False replaces an existing file instead of appending; a missing file is
                ' created.
                Using sw As New StreamWriter(targetPath, False)
                    sw.WriteLine(contents)
                End Using
            Catch ex As Exception

            End Try
        End Sub

    End Class

End Namespace

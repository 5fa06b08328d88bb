Imports System.IO
Imports Lorbero.Algorithms
Imports Lorbero.Algorithms.Components
Imports Xunit

Public Class FileWriterTests

    <Fact>
    Public Sub CreateLogReplacesTheFileWithTheContentsAndANewline()
        Dim path As String = System.IO.Path.GetTempFileName()
        Try
            Dim writer As IFileWriter = New FileWriter()
            ' The first text is longer, so a write that didn't truncate would leave leftover
            ' characters after "second"; the expected result shows the file is replaced and a
            ' newline is appended.
            writer.CreateLog(path, "first log, longer than the second")
            writer.CreateLog(path, "second")
            Assert.Equal("second" & Environment.NewLine, File.ReadAllText(path))
        Finally
            File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub CreateLogInAMissingFolderThrowsNothing()
        ' A new GUID folder name means the directory doesn't exist; the test passes only if
        ' CreateLog returns without throwing and creates no file.
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "log.txt")
        Dim writer As IFileWriter = New FileWriter()
        writer.CreateLog(path, "lost")
        Assert.False(File.Exists(path))
    End Sub

End Class

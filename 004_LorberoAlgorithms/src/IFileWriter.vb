' Contract for writing text contents to a log file at a path.
Imports Lorbero.Algorithms.Components
Public Interface IFileWriter


    Sub CreateLog(targetPath As String, contents As String)

End Interface

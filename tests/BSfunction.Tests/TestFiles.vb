Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Small input files for the tests, written to a temporary folder.
''' </summary>
Friend Module TestFiles
    ''' <summary>
    ''' Writes a model file of the CSI stand-in: the fields of each line, given separated by spaces,
    ''' are written separated by tabs ([table name] lines are kept as they are).
    ''' </summary>
    Function ModelFile(text As String) As String
        Dim lines = text.Split({vbCrLf, vbLf}, StringSplitOptions.None).Select(Function(l) If(l.Trim().StartsWith("["), l.Trim(), Regex.Replace(l.Trim(), " +", vbTab)))
        Dim path = TempPath(".txt")
        File.WriteAllLines(path, lines)
        Return path
    End Function

    Function TempPath(extension As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function
End Module

Imports System.IO
Imports Xunit

' The Log tab shows the log through Mod_Public.ReadTextLines.
Public Class ReadTextLinesTests
    ''' <summary>
    ''' The caller owns the temp file and must delete it.
    ''' </summary>
    Private Shared Function WriteLog(ByVal text As String) As String
        Dim path As String = System.IO.Path.GetTempFileName()
        File.WriteAllText(path, text)
        Return path
    End Function

    <Fact>
    Public Sub CleansTheLogText()
        ' The expected value trims "  first " to "first", turns "second <tab>x" into "secondx",
        ' drops the blank lines, and joins the rest with CRLF and no trailing break.
        Dim path As String = WriteLog("  first " & vbCrLf & "second " & vbTab & "x" & vbCrLf & vbCrLf & vbCrLf & "third  ")
        Try
            Assert.Equal("first" & vbCrLf & "secondx" & vbCrLf & "third", Mod_Public.ReadTextLines(path))
        Finally
            File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub EmptyLogGivesNothing()
        Dim path As String = WriteLog("")
        Try
            ' An empty log gives Nothing, so callers must handle a null result.
            Assert.Null(Mod_Public.ReadTextLines(path))
        Finally
            File.Delete(path)
        End Try
    End Sub
End Class

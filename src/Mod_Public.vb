' Holds state shared by the forms, namely the startup folder path and the rich text box used last,
' plus a helper that reads a text file and tidies its line breaks.
Imports System.IO.File
Module Mod_Public
    '----------------------------------------------------------------
    ' Declare some public variables
    Public sAppPath As String = Application.StartupPath
    Friend WithEvents activeRichTextBox As RichTextBox
    Public Function ReadTextLines(ByVal FileName As String) As String
        Dim fFile As New System.IO.FileInfo(FileName)
        ' Stays Nothing when the file is empty or cannot be read.
        ReadTextLines = Nothing
        Try
            ' counts the number of characters in the file.
            If fFile.Length > 0 Then
                Using oSR As System.IO.StreamReader = New System.IO.StreamReader(FileName)
                    Dim strReplace As String = oSR.ReadToEnd()
                    strReplace = Strings.Replace(strReplace, " " & vbCrLf, vbCrLf)
                    strReplace = Strings.Replace(strReplace, " " & vbTab, "")
                    strReplace = Strings.Replace(strReplace, vbLf, "")
                    strReplace = Strings.Replace(strReplace, vbCr, vbCrLf)
                    strReplace = Strings.Replace(strReplace, vbCrLf & vbCrLf & vbCrLf, vbCrLf)
                    strReplace = Trim(strReplace)
                    strReplace = strReplace.Replace(Environment.NewLine & Environment.NewLine, Environment.NewLine)
                    ReadTextLines = strReplace
                    Exit Function
                End Using
            End If
        Catch ex As Exception
            ' Any read error, including a missing file when Length is checked, is shown in a
            ' message box, and Nothing is returned.
            MsgBox("The file could not be read: " & vbCrLf & ex.Message)
        End Try
    End Function
End Module

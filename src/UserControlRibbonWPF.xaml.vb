' Backs a WPF ribbon that drives a Windows Forms RichTextBox held in the shared activeRichTextBox.
' Each ribbon button, menu item or application command ends in a handler that first checks that
' activeRichTextBox is set and then acts on its text, selection or formatting. File handlers read
' and write RTF or plain text and put the file name in AppForm's caption. The ribbon's minimized
' state is copied to AppForm so the hosting form can follow it. Failures in picture insertion are
' appended to Log.txt under sAppPath.
Imports System.Windows.Input
Imports System.ComponentModel
Imports System.Windows
Imports System.IO

Public Class UserControlRibbonWPF
    ''' <summary>
    ''' Mirrors RibbonWPF.IsMinimized. It is written through its backing field only by the
    ''' double-click handler, so it can lag behind changes made any other way.
    ''' </summary>
    Public Property RibbonSizeIsMinimized As Boolean
    Public Sub New()

        InitializeComponent()

        ' Command bindings route ApplicationCommands raised inside this control to the same
        ' handlers the buttons use. The click handlers take RoutedEventArgs, and VB's relaxed
        ' delegate conversion accepts them because ExecutedRoutedEventArgs derives from that type.
        Dim newBinding As New CommandBinding(ApplicationCommands.[New])
        AddHandler newBinding.Executed, AddressOf New_Click
        Me.CommandBindings.Add(newBinding)

        Dim openBinding As New CommandBinding(ApplicationCommands.Open)
        AddHandler openBinding.Executed, AddressOf Open_Click
        Me.CommandBindings.Add(openBinding)
#Region "Das funktioniert mit der App-Ribbon"
        ' Close and Print reach their handlers only through these bindings, since neither handler
        ' has a Handles clause.
        Dim closeBinding As New CommandBinding(ApplicationCommands.Close)
        AddHandler closeBinding.Executed, AddressOf CloseCommand
        Me.CommandBindings.Add(closeBinding)

        Dim printBinding As New CommandBinding(ApplicationCommands.Print)
        AddHandler printBinding.Executed, AddressOf PrintCommand
        Me.CommandBindings.Add(printBinding)

        ' SaveAs_Click runs both from this binding and from its own Handles clause.
        ' SaveAs_CanExecute is not attached, so the binding does not restrict when SaveAs may run.
        Dim saveAsBinding As New CommandBinding(ApplicationCommands.SaveAs)
        AddHandler saveAsBinding.Executed, AddressOf SaveAs_Click
        Me.CommandBindings.Add(saveAsBinding)
#End Region
    End Sub

    Private Sub PrintCommand(sender As Object, e As ExecutedRoutedEventArgs)
        ' Placeholder that only shows a message box; no printing takes place.
        MsgBox("Print Dialog dummy" & vbCrLf & "You could try using" & vbCrLf & "https://www.codeproject.com/Tips/829368/A-Simple-RTF-Print-Form")
    End Sub
    Private Sub CloseCommand(sender As Object, e As ExecutedRoutedEventArgs)
        ' Closes the hosting form through AppForm rather than any WPF window, because this control
        ' lives inside that form.
        AppForm.Close()
    End Sub

    Private Sub New_Click(sender As Object, e As RoutedEventArgs) Handles [New].Click
        ' Clear empties the text and its formatting. It leaves Modified and AppForm's caption as
        ' they are.
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.Clear()
        End If
    End Sub

    Private Sub Open_Click(sender As Object, e As RoutedEventArgs) Handles Open.Click
        ' Every handler returns quietly while no editor is active, so ribbon clicks before a
        ' RichTextBox is chosen do nothing.
        If activeRichTextBox Is Nothing Then Exit Sub
        Dim OpenDialog As New OpenFileDialog
        OpenDialog.Filter = "RTF Files (*.rtf)|*.rtf|All Files(*.*)|*.*"
        OpenDialog.FilterIndex = 1
        OpenDialog.Title = "RTE - Open File"
        OpenDialog.DefaultExt = "rtf"

        ' This second assignment replaces the earlier Filter, so the dialog lists Rich Text, Text,
        ' HTML and All Files, with Rich Text chosen first.
        OpenDialog.Filter = "Rich Text Files|*.rtf|Text Files|*.txt|HTML Files|*.htm|All Files|*.*"
        OpenDialog.FilterIndex = 1
        OpenDialog.ShowDialog()
        ' The dialog's result is not read. A cancelled dialog leaves FileName empty, and that is
        ' what ends the method here.
        If OpenDialog.FileName = "" Then
            Exit Sub
        End If
        Dim Extension As String = System.IO.Path.GetExtension(OpenDialog.FileName)
        ' Upper-casing makes the test case-insensitive: "notes.Rtf" gives ".Rtf", then ".RTF", and
        ' loads as rich text. Every other extension, including .htm, takes the plain-text branch.
        Extension = Extension.ToUpper()
        If Extension = ".RTF" Then
            'Open RTF File Directly Into RichTextBox 
            activeRichTextBox.LoadFile(OpenDialog.FileName, RichTextBoxStreamType.RichText)
        Else
            'Read Simple Text File Using Streamreader 
            Dim reader As StreamReader
            ' Non-RTF files replace Text as raw characters, so HTML markup appears literally. The
            ' caret is then put back at the start.
            reader = New StreamReader(OpenDialog.FileName)
            activeRichTextBox.Text = reader.ReadToEnd
            reader.Close()
            reader = Nothing
            activeRichTextBox.SelectionStart = 0
            activeRichTextBox.SelectionLength = 0
        End If

        ' Resetting Modified after loading marks the freshly opened content as unchanged. The
        ' caption then shows the full path.
        activeRichTextBox.Modified = False
        AppForm.Text = "Editor: " + OpenDialog.FileName
    End Sub
    Private Sub Save_Click(sender As Object, e As RoutedEventArgs) Handles Save.Click
        MsgBox("Save dummy")
    End Sub
    Private Sub SaveAs_CanExecute(sender As Object, e As CanExecuteRoutedEventArgs)
    End Sub
    Private Sub SaveAs_Click(sender As Object, e As RoutedEventArgs) Handles SaveAs.Click
        If activeRichTextBox Is Nothing Then Exit Sub
        Dim SaveDialog As New SaveFileDialog
        ' Only RTF and All Files are offered. A name typed with another extension falls to the
        ' plain-text branch.
        SaveDialog.Filter = "RTF Files (*.rtf)|*.rtf|All Files(*.*)|*.*"
        SaveDialog.FilterIndex = 1
        SaveDialog.ShowDialog()
        If SaveDialog.FileName = "" Then
            Exit Sub
        End If
        Dim Extension As String = System.IO.Path.GetExtension(SaveDialog.FileName)
        Extension = Extension.ToUpper()
        ' Same case-insensitive test as Open_Click. ".rtf" keeps formatting through SaveFile,
        ' while any other extension writes only the Text property, so fonts, colours and pictures
        ' are dropped from that file.
        If Extension = ".RTF" Then
            activeRichTextBox.SaveFile(SaveDialog.FileName, RichTextBoxStreamType.RichText)
        Else
            Dim writer As StreamWriter
            writer = New StreamWriter(SaveDialog.FileName)
            writer.Write(activeRichTextBox.Text)
            writer.Close()
            writer = Nothing
            activeRichTextBox.SelectionStart = 0
            activeRichTextBox.SelectionLength = 0
        End If

        ' After a save the editor counts as unmodified, and the caption switches to the saved
        ' path.
        activeRichTextBox.Modified = False
        AppForm.Text = "Editor: " + SaveDialog.FileName
    End Sub
    Private Sub SearchRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles SearchRibbonButton.Click
        If Not (activeRichTextBox Is Nothing) Then
            Dim strContent As String
            ' InputBox returns an empty string when the prompt is cancelled or left blank.
            strContent = InputBox("Suche nach:", "Find")
            activeRichTextBox.Find(strContent)
            Dim iTotal As Integer
            ' Find with a start index selects the next whole-word match at or after i. Looping i
            ' over every position paints each match red on yellow, and the same match is repainted
            ' from each start before it. Example: in "a cat", "cat" is coloured from starts 0, 1
            ' and 2. The selection ends on the last match found.
            For i As Integer = 0 To activeRichTextBox.TextLength
                If activeRichTextBox.Find(strContent.Trim(), i, RichTextBoxFinds.WholeWord) >= 0 Then
                    activeRichTextBox.SelectionColor = Color.Red
                    activeRichTextBox.SelectionBackColor = Color.Yellow
                End If
            Next
            Dim ipos As Integer
            For ipos = 1 To activeRichTextBox.Text.Split(" "c).Length - 1
                If activeRichTextBox.Text.Split(" "c)(ipos).Trim().ToLower() = strContent.Trim() Then
                    iTotal += 1
                End If
            Next
        End If
    End Sub
    Private Sub Cut_Click(sender As Object, e As RoutedEventArgs) Handles ClipboardCmdCut.Click
        If Not activeRichTextBox Is Nothing Then
            ' Cut and Copy do nothing on an empty selection, which leaves the clipboard's current
            ' content in place.
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.Cut()
        End If

    End Sub
    Private Sub Copy_Click(sender As Object, e As RoutedEventArgs) Handles ClipboardCmdCopy.Click
        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.Copy()
        End If

    End Sub
    Private Sub Paste_Click(sender As Object, e As RoutedEventArgs) Handles ClipboardCmdPaste.Click
        If Not activeRichTextBox Is Nothing Then
            ' Paste inserts at the caret and replaces any selection. It needs no selection check.
            activeRichTextBox.Paste()
        End If

    End Sub
    Private Sub FontsDlgRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles FontsDlgRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            ' The Using block disposes the Windows Forms FontDialog. A font is applied only when
            ' the user confirms with OK.
            Using FontDialog As New FontDialog()

                If FontDialog.ShowDialog() = DialogResult.OK Then
                    activeRichTextBox.SelectionFont = FontDialog.Font
                End If
            End Using
        End If
    End Sub
    Private Sub BoldRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles BoldRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            ' SelectionFont is read once, and the new style is rebuilt from Regular. The clicked
            ' flag is flipped and the other two are copied over. Example: Bold+Underline text
            ' gives Regular|Underline after a Bold click, so bold is removed and underline kept.
            Dim activefont As System.Drawing.Font = activeRichTextBox.SelectionFont
            ' A selection that mixes fonts has no single SelectionFont and is left as it is.
            If activefont Is Nothing Then Exit Sub
            Dim newStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
            If activefont.Bold = False Then
                newStyle = newStyle Or System.Drawing.FontStyle.Bold
            End If
            If activefont.Italic = True Then
                newStyle = newStyle Or System.Drawing.FontStyle.Italic
            End If
            If activefont.Underline = True Then
                newStyle = newStyle Or System.Drawing.FontStyle.Underline
            End If
            ' Family and size come from the current selection font, so only the style changes.
            activeRichTextBox.SelectionFont = New Font(activefont.FontFamily, activefont.Size, newStyle)
        End If
    End Sub
    Private Sub ItalicRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles ItalicRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            ' Same rebuild as the bold handler, with italic as the flipped flag.
            Dim activefont As System.Drawing.Font = activeRichTextBox.SelectionFont
            If activefont Is Nothing Then Exit Sub
            Dim newStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
            If activefont.Italic = False Then
                newStyle = newStyle Or System.Drawing.FontStyle.Italic
            End If
            If activefont.Bold = True Then
                newStyle = newStyle Or System.Drawing.FontStyle.Bold
            End If
            If activefont.Underline = True Then
                newStyle = newStyle Or System.Drawing.FontStyle.Underline
            End If
            activeRichTextBox.SelectionFont = New Font(activefont.FontFamily, activefont.Size, newStyle)
        End If
    End Sub
    Private Sub UnderlineRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles UnderlineRibbonButton.Click

        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            ' Same rebuild again, flipping underline and keeping bold and italic.
            Dim activefont As System.Drawing.Font = activeRichTextBox.SelectionFont
            If activefont Is Nothing Then Exit Sub
            Dim newStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
            If activefont.Underline = False Then
                newStyle = newStyle Or System.Drawing.FontStyle.Underline
            End If
            If activefont.Bold = True Then
                newStyle = newStyle Or System.Drawing.FontStyle.Bold
            End If
            If activefont.Italic = True Then
                newStyle = newStyle Or System.Drawing.FontStyle.Italic
            End If
            activeRichTextBox.SelectionFont = New Font(activefont.FontFamily, activefont.Size, newStyle)
        End If

    End Sub
    Private Sub LeftAlignRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles LeftAlignRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            ' Alignment is set only when text is selected, even though SelectionAlignment applies
            ' to whole paragraphs.
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If

        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Left
        End If

    End Sub
    Private Sub CenterRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles CenterRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Center
        End If

    End Sub
    Private Sub RightAlignRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles RightAlignRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Right
        End If

    End Sub
    Private Sub UndoRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles UndoRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            ' Undo and Redo use the RichTextBox's own history, so the ribbon keeps no undo state.
            activeRichTextBox.Undo()
        End If
    End Sub
    Private Sub RedoRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles RedoRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.Redo()
        End If
    End Sub
    Private Sub LowerRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles LowerRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            ' Assigning SelectedText replaces the selection with its lower-cased copy, which is
            ' also recorded as an undoable edit. With an empty selection nothing is inserted.
            activeRichTextBox.SelectedText = activeRichTextBox.SelectedText.ToLower()
        End If

    End Sub

    Private Sub UpperRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles UpperRibbonButton.Click
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectedText = activeRichTextBox.SelectedText.ToUpper()
        End If

    End Sub
    Private Sub BulletsRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles BulletsRibbonButton.Click
        'Optional Hanging Indent By Bullets. 
        If activeRichTextBox Is Nothing Then Exit Sub
        ' BulletIndent doubles as the toggle state. A value of exactly 15 means bullets are on, so
        ' clicking turns them off and resets the indent to 0. Any other value, including the
        ' initial 0, turns bullets on with a 15-pixel hanging indent.
        If activeRichTextBox.BulletIndent = 15 Then
            activeRichTextBox.BulletIndent = 0
            activeRichTextBox.SelectionBullet = False
        Else
            activeRichTextBox.BulletIndent = 15
            activeRichTextBox.SelectionBullet = True
        End If
    End Sub
    Private Sub ColorBlackMenuItem_Click(sender As Object, e As RoutedEventArgs) Handles ColorBlackMenuItem.Click
        If Not activeRichTextBox Is Nothing Then
            ' Each colour item follows the same pattern: it needs a non-empty selection and sets
            ' SelectionColor only.
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectionColor = Color.Black
        End If
    End Sub
    Private Sub ColorBlueMenuItem_Click(sender As Object, e As RoutedEventArgs) Handles ColorBlueMenuItem.Click

        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectionColor = Color.Blue
        End If
    End Sub
    Private Sub ColorGreenMenuItem_Click(sender As Object, e As RoutedEventArgs) Handles ColorGreenMenuItem.Click

        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectionColor = Color.Green
        End If
    End Sub
    Private Sub ColorRedMenuItem_Click(sender As Object, e As RoutedEventArgs) Handles ColorRedMenuItem.Click

        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectionColor = Color.Red
        End If
    End Sub
    Private Sub ColorYellowMenuItem_Click(sender As Object, e As RoutedEventArgs) Handles ColorYellowMenuItem.Click

        If Not activeRichTextBox Is Nothing Then
            If activeRichTextBox.SelectedText.Length = 0 Then
                Exit Sub
            End If
        End If
        If Not activeRichTextBox Is Nothing Then
            activeRichTextBox.SelectionColor = Color.Yellow
        End If
    End Sub

    Private Sub PictureRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles PictureRibbonButton.Click
        Try
            If Not activeRichTextBox Is Nothing Then
                Using fileBrowser As OpenFileDialog = New OpenFileDialog()
                    fileBrowser.Multiselect = False
                    ' Multiselect is off and the filter allows only common image types, so a
                    ' single bitmap is loaded.
                    fileBrowser.Filter = "Image Files(*.jpg; *.jpeg; *.gif; *.png; *.bmp)|*.jpg; *.jpeg; *.gif; *.png; *.bmp"

                    If fileBrowser.ShowDialog() = DialogResult.OK Then
                        'get the image from path into bitmap:
                        Dim bmp1 As Bitmap = New Bitmap(fileBrowser.FileName)
                        ' The picture is inserted through the clipboard because pasting a bitmap
                        ' is how the RichTextBox embeds an image. As a side effect, whatever the
                        ' user had on the clipboard is replaced.
                        System.Windows.Clipboard.SetDataObject(bmp1)
                        activeRichTextBox.Paste()
                    End If
                End Using
            End If
        Catch ex As Exception
            ' Any failure, such as an unreadable image file, is appended to Log.txt with a
            ' timestamp rather than shown to the user.
            File.AppendAllText(sAppPath & "\Log.txt", $"{Environment.NewLine}{Now().ToString() & "; " & ex.ToString()}")
        End Try
    End Sub
    Private Sub Info_Click(sender As Object, e As RoutedEventArgs) Handles Info.Click
        MsgBox("Demo created by Sam Sample, v1.1, Jan. 2022, License CPOL.")
    End Sub
    Private Sub RibbonWPF_MouseDoubleClick(sender As Object, e As RoutedEventArgs) Handles RibbonWPF.MouseDoubleClick
        ' The double-click toggles the ribbon's minimized state. This handler copies the resulting
        ' state to the property's backing field and to AppForm so the host form can resize around
        ' it.
        If RibbonWPF.IsMinimized = True Then
            _RibbonSizeIsMinimized = True
            AppForm.UserControlWPFisMinimized = True
        Else
            _RibbonSizeIsMinimized = False
            AppForm.UserControlWPFisMinimized = False
        End If
    End Sub
#Region "Ribbon"
    Private Sub UserControlRibbonWPF_ContextMenuClosing(sender As Object, e As EventArgs) Handles Me.ContextMenuClosing
        ' Closing the context menu re-reads IsMinimized, so a change made from that menu also
        ' reaches AppForm. RibbonSizeIsMinimized is not updated here.
        AppForm.UserControlWPFisMinimized = RibbonWPF.IsMinimized
    End Sub
    Private Sub UserControlRibbonWPF_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
        Catch ex As Exception
            File.AppendAllText(sAppPath & "\Log.txt", $"{Environment.NewLine}{Now().ToString() & "; " & ex.ToString()}")
        End Try
    End Sub
    Private Sub RestoreQAT_Click(sender As Object, e As RoutedEventArgs) Handles RestoreQATRibbonButton.Click
        'https://stackoverflow.com/questions/28259595/remove-a-ribbonbutton-from-qat
        If Not AppCmdNewQAT.IsLoaded Then RibbonWPF.QuickAccessToolBar.Items.Add(AppCmdNewQAT)
        ' IsLoaded is false for a QAT button that has been removed from the toolbar. Adding only
        ' unloaded buttons puts back the missing ones without inserting a second copy of one still
        ' shown.
        If Not AppCmdOpenQAT.IsLoaded Then RibbonWPF.QuickAccessToolBar.Items.Add(AppCmdOpenQAT)
        If Not AppCmdSaveAsQAT.IsLoaded Then RibbonWPF.QuickAccessToolBar.Items.Add(AppCmdSaveAsQAT)
        If Not AppCmdCloseQAT.IsLoaded Then RibbonWPF.QuickAccessToolBar.Items.Add(AppCmdCloseQAT)
    End Sub
    Private Sub BackgroundWhiteRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles BackgroundWhiteRibbonButton.Click
        'White = 255, 255, 255
        RibbonWPF.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))

    End Sub
    Private Sub BackgroundGreenRibbonButton_Click(sender As Object, e As RoutedEventArgs) Handles BackgroundGreenRibbonButton.Click
        ' The green background uses the RGB values 120, 190 and 96.
        RibbonWPF.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(120, 190, 96))
        '"rgb(120,190, 96)"
    End Sub
#End Region

End Class

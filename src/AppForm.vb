' Hosts a WPF ribbon user control inside an ElementHost and keeps the four quick-access toolbar
' command buttons in step with the saved settings. Load removes each button whose setting is
' False, and Closing writes each setting back from whether that button is loaded. Shown points the
' shared activeRichTextBox at the main editor, fills the log box from Log.txt and reads the
' ribbon's minimized state. The UserControlWPFisMinimized property stores that state and resizes
' the split container through RibbonWPF_SetSize. Exceptions in Load, Shown and Closing are
' appended to Log.txt in the startup folder rather than shown to the user.
Imports System.IO
Imports System.Windows
Imports System.Windows.Forms.Integration

Public Class AppForm
    ''' <summary>
    ''' This field starts as a new instance, but Load replaces it with the control hosted in
    ''' ElementHost1, so the rest of the form works on the hosted ribbon.
    ''' </summary>
    Private WithEvents MyRibbonUserControl As UserControlRibbonWPF = New UserControlRibbonWPF
    Private blnIsMinimized As Boolean
    Private Sub AppForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ElementHost1.Dock = DockStyle.Fill
            ' If the hosted child is not a UserControlRibbonWPF, CType throws; the error is logged
            ' and the toolbar setup below is skipped.
            MyRibbonUserControl = CType(ElementHost1.Child, UserControlRibbonWPF)

            ' Retrieve your settings values at startup, 
            ' Set the Visibility of toolbar buttons on startup
            If My.Settings.AppCmdNewQAT_Visible = False Then
                ' Closing reads IsLoaded on these same buttons, so a button removed here is saved
                ' back as hidden and stays hidden on the next run.
                MyRibbonUserControl.RibbonWPF.QuickAccessToolBar.Items.Remove(MyRibbonUserControl.AppCmdNewQAT)
            End If
            If My.Settings.AppCmdOpenQAT_Visible = False Then
                MyRibbonUserControl.RibbonWPF.QuickAccessToolBar.Items.Remove(MyRibbonUserControl.AppCmdOpenQAT)
            End If
            If My.Settings.AppCmdSaveAsQAT_Visible = False Then
                MyRibbonUserControl.RibbonWPF.QuickAccessToolBar.Items.Remove(MyRibbonUserControl.AppCmdSaveAsQAT)
            End If
            If My.Settings.AppCmdCloseQAT_Visible = False Then
                MyRibbonUserControl.RibbonWPF.QuickAccessToolBar.Items.Remove(MyRibbonUserControl.AppCmdCloseQAT)
            End If

        Catch ex As Exception
            ' Log the exception
            File.AppendAllText(sAppPath + "\Log.txt", String.Format("{0}{1}", Environment.NewLine, Now.ToString() + "; " + ex.ToString()))
        End Try
    End Sub
    Private Sub AppForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            activeRichTextBox = WinformRichTextBox
            ' ReadTextLines returns Nothing for an empty or unreadable log, which leaves the log
            ' box empty.
            LogRichTextBox.Text = ReadTextLines(sAppPath + "\Log.txt")

            With MyRibbonUserControl
                ' The value is written to the field rather than through UserControlWPFisMinimized,
                ' so no resize happens here.
                blnIsMinimized = .RibbonSizeIsMinimized
                .TabHelp.IsEnabled = True
                .RibbonWPF.Visibility = Visibility.Visible
            End With

        Catch ex As Exception
            ' Log the exception
            File.AppendAllText(sAppPath + "\Log.txt", String.Format("{0}{1}", Environment.NewLine, Now.ToString() + "; " + ex.ToString()))
        End Try
    End Sub

    ''' <summary>
    ''' Any focus, click, hover or text change in either box makes that box the active one.
    ''' </summary>
    Private Sub RichTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WinformRichTextBox.Enter,
                 WinformRichTextBox.MouseClick,
                 WinformRichTextBox.MouseEnter,
                 WinformRichTextBox.TextChanged,
                 LogRichTextBox.Enter, LogRichTextBox.MouseClick,
                LogRichTextBox.MouseEnter, LogRichTextBox.TextChanged
        ' Set the active control
        activeRichTextBox = sender
    End Sub
    Private Sub WinformRichTextBox_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles WinformRichTextBox.LinkClicked
        If activeRichTextBox Is Nothing Then Exit Sub
        ' The link text is handed to Process.Start, which opens it with the shell's default
        ' handler.
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub
    ''' <summary>
    ''' Setting this also resizes the split container at once; reading it only returns the stored
    ''' flag.
    ''' </summary>
    Public Property UserControlWPFisMinimized As Boolean
        Get
            Return Me.blnIsMinimized
        End Get
        Set(ByVal Value As Boolean)
            blnIsMinimized = Value
            RibbonWPF_SetSize()
        End Set
    End Property
    ''' <summary>
    ''' Sets the splitter distance to 160 when the ribbon is shown at full size, and to 80 when it
    ''' is minimized.
    ''' </summary>
    Public Sub RibbonWPF_SetSize()
        If Not (blnIsMinimized) Then
            ' ribbon tabs at full size
            SplitContainer1.SplitterDistance = 160
        Else
            If blnIsMinimized Then
                ' ribbon tabs at small size
                SplitContainer1.SplitterDistance = 80
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each setting is set to its button's IsLoaded value, so buttons no longer on the toolbar are
    ''' recorded as hidden.
    ''' </summary>
    Private Sub AppForm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If MyRibbonUserControl.AppCmdNewQAT.IsLoaded = False Then
                My.Settings.AppCmdNewQAT_Visible = False
            ElseIf MyRibbonUserControl.AppCmdNewQAT.IsLoaded = True Then
                My.Settings.AppCmdNewQAT_Visible = True
            End If
            If MyRibbonUserControl.AppCmdOpenQAT.IsLoaded = False Then
                My.Settings.AppCmdOpenQAT_Visible = False
            ElseIf MyRibbonUserControl.AppCmdOpenQAT.IsLoaded = True Then
                My.Settings.AppCmdOpenQAT_Visible = True
            End If
            If MyRibbonUserControl.AppCmdSaveAsQAT.IsLoaded = False Then
                My.Settings.AppCmdSaveAsQAT_Visible = False
            ElseIf MyRibbonUserControl.AppCmdSaveAsQAT.IsLoaded = True Then
                My.Settings.AppCmdSaveAsQAT_Visible = True
            End If
            If MyRibbonUserControl.AppCmdCloseQAT.IsLoaded = False Then
                My.Settings.AppCmdCloseQAT_Visible = False
            ElseIf MyRibbonUserControl.AppCmdCloseQAT.IsLoaded = True Then
                My.Settings.AppCmdCloseQAT_Visible = True
            End If
        Catch ex As Exception
            File.AppendAllText(sAppPath + "\Log.txt", String.Format("{0}{1}", Environment.NewLine, Now.ToString() + "; " + ex.ToString()))
        End Try
    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AppForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MyToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MyHelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.WinformTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.WinformRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.LogRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UserControlRibbonWPF1 = New AppFactory.UserControlRibbonWPF()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.WinformTabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ElementHost1)
        Me.SplitContainer1.Panel1MinSize = 45
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.WinformTabControl)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(9, 0, 9, 9)
        Me.SplitContainer1.Size = New System.Drawing.Size(947, 596)
        Me.SplitContainer1.SplitterDistance = 160
        Me.SplitContainer1.TabIndex = 1
        '
        'WinformTabControl
        '
        Me.WinformTabControl.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.WinformTabControl.Controls.Add(Me.TabPage1)
        Me.WinformTabControl.Controls.Add(Me.TabPage2)
        Me.WinformTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WinformTabControl.Location = New System.Drawing.Point(9, 0)
        Me.WinformTabControl.Name = "WinformTabControl"
        Me.WinformTabControl.SelectedIndex = 0
        Me.WinformTabControl.Size = New System.Drawing.Size(929, 423)
        Me.WinformTabControl.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.WinformRichTextBox)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(921, 397)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Document"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'WinformRichTextBox
        '
        Me.WinformRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WinformRichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WinformRichTextBox.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WinformRichTextBox.Location = New System.Drawing.Point(3, 3)
        Me.WinformRichTextBox.Margin = New System.Windows.Forms.Padding(11, 6, 11, 11)
        Me.WinformRichTextBox.Name = "WinformRichTextBox"
        Me.WinformRichTextBox.Size = New System.Drawing.Size(915, 391)
        Me.WinformRichTextBox.TabIndex = 0
        Me.WinformRichTextBox.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.LogRichTextBox)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(921, 397)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Log"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'LogRichTextBox
        '
        Me.LogRichTextBox.BackColor = System.Drawing.SystemColors.Info
        Me.LogRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LogRichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogRichTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogRichTextBox.Location = New System.Drawing.Point(3, 3)
        Me.LogRichTextBox.Name = "LogRichTextBox"
        Me.LogRichTextBox.Size = New System.Drawing.Size(915, 391)
        Me.LogRichTextBox.TabIndex = 0
        Me.LogRichTextBox.Text = ""
        Me.LogRichTextBox.WordWrap = False
        '
        'ElementHost1
        '
        Me.ElementHost1.AutoSize = True
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(947, 160)
        Me.ElementHost1.TabIndex = 5
        Me.ElementHost1.Text = "ElementHost2"
        Me.ElementHost1.Child = Me.UserControlRibbonWPF1
        '
        'AppForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(947, 596)
        Me.Controls.Add(Me.SplitContainer1)
        Me.KeyPreview = True
        Me.Name = "AppForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WinForm hosting WPF Ribbon"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.WinformTabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents MyHelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents WinformRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend UserControlRibbonWPF1 As AppFactory.UserControlRibbonWPF
    Friend WithEvents WinformTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents LogRichTextBox As System.Windows.Forms.RichTextBox
End Class

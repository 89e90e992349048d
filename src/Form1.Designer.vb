<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PDFSimpleScalerHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutPDFSimpleScalerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.AddFiles1 = New System.Windows.Forms.Button
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.MoveUpBtn = New System.Windows.Forms.Button
        Me.MoveDownBtn = New System.Windows.Forms.Button
        Me.View1 = New System.Windows.Forms.Button
        Me.RemoveSelected1 = New System.Windows.Forms.Button
        Me.UncheckAll1 = New System.Windows.Forms.Button
        Me.CheckAll1 = New System.Windows.Forms.Button
        Me.StopButton1 = New System.Windows.Forms.Button
        Me.Start1 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.OutputTextBox1 = New System.Windows.Forms.TextBox
        Me.DPIBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PaperSize1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.MainMenu1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem1, Me.HelpToolStripMenuItem1})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MainMenu1.Size = New System.Drawing.Size(761, 24)
        Me.MainMenu1.TabIndex = 64
        Me.MainMenu1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem1
        '
        Me.FileToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem1})
        Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
        Me.FileToolStripMenuItem1.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem1.Text = "File"
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PDFSimpleScalerHelpToolStripMenuItem, Me.ToolStripSeparator2, Me.AboutPDFSimpleScalerToolStripMenuItem1})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'PDFSimpleScalerHelpToolStripMenuItem
        '
        Me.PDFSimpleScalerHelpToolStripMenuItem.Name = "PDFSimpleScalerHelpToolStripMenuItem"
        Me.PDFSimpleScalerHelpToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.PDFSimpleScalerHelpToolStripMenuItem.Text = "PDF Simple Scaler Help"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        '
        'AboutPDFSimpleScalerToolStripMenuItem1
        '
        Me.AboutPDFSimpleScalerToolStripMenuItem1.Name = "AboutPDFSimpleScalerToolStripMenuItem1"
        Me.AboutPDFSimpleScalerToolStripMenuItem1.Size = New System.Drawing.Size(204, 22)
        Me.AboutPDFSimpleScalerToolStripMenuItem1.Text = "About PDF Simple Scaler"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AddFiles1
        '
        Me.AddFiles1.Location = New System.Drawing.Point(12, 59)
        Me.AddFiles1.Name = "AddFiles1"
        Me.AddFiles1.Size = New System.Drawing.Size(83, 51)
        Me.AddFiles1.TabIndex = 65
        Me.AddFiles1.Text = "Add File(s)"
        Me.AddFiles1.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.AllowDrop = True
        Me.CheckedListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.HorizontalScrollbar = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(12, 117)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(737, 424)
        Me.CheckedListBox1.TabIndex = 66
        '
        'MoveUpBtn
        '
        Me.MoveUpBtn.Location = New System.Drawing.Point(116, 59)
        Me.MoveUpBtn.Name = "MoveUpBtn"
        Me.MoveUpBtn.Size = New System.Drawing.Size(75, 23)
        Me.MoveUpBtn.TabIndex = 69
        Me.MoveUpBtn.Text = "Move Up"
        Me.MoveUpBtn.UseVisualStyleBackColor = True
        '
        'MoveDownBtn
        '
        Me.MoveDownBtn.Location = New System.Drawing.Point(116, 88)
        Me.MoveDownBtn.Name = "MoveDownBtn"
        Me.MoveDownBtn.Size = New System.Drawing.Size(75, 23)
        Me.MoveDownBtn.TabIndex = 68
        Me.MoveDownBtn.Text = "Move Down"
        Me.MoveDownBtn.UseVisualStyleBackColor = True
        '
        'View1
        '
        Me.View1.Location = New System.Drawing.Point(211, 60)
        Me.View1.Name = "View1"
        Me.View1.Size = New System.Drawing.Size(83, 51)
        Me.View1.TabIndex = 67
        Me.View1.Text = "View Highlighted"
        Me.View1.UseVisualStyleBackColor = True
        '
        'RemoveSelected1
        '
        Me.RemoveSelected1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemoveSelected1.Location = New System.Drawing.Point(676, 59)
        Me.RemoveSelected1.Name = "RemoveSelected1"
        Me.RemoveSelected1.Size = New System.Drawing.Size(73, 52)
        Me.RemoveSelected1.TabIndex = 72
        Me.RemoveSelected1.Text = "Remove Checked"
        Me.RemoveSelected1.UseVisualStyleBackColor = True
        '
        'UncheckAll1
        '
        Me.UncheckAll1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UncheckAll1.Location = New System.Drawing.Point(595, 88)
        Me.UncheckAll1.Name = "UncheckAll1"
        Me.UncheckAll1.Size = New System.Drawing.Size(75, 23)
        Me.UncheckAll1.TabIndex = 71
        Me.UncheckAll1.Text = "Uncheck All"
        Me.UncheckAll1.UseVisualStyleBackColor = True
        '
        'CheckAll1
        '
        Me.CheckAll1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckAll1.Location = New System.Drawing.Point(595, 59)
        Me.CheckAll1.Name = "CheckAll1"
        Me.CheckAll1.Size = New System.Drawing.Size(75, 23)
        Me.CheckAll1.TabIndex = 70
        Me.CheckAll1.Text = "Check All"
        Me.CheckAll1.UseVisualStyleBackColor = True
        '
        'StopButton1
        '
        Me.StopButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StopButton1.BackgroundImage = CType(resources.GetObject("StopButton1.BackgroundImage"), System.Drawing.Image)
        Me.StopButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.StopButton1.Location = New System.Drawing.Point(676, 575)
        Me.StopButton1.Name = "StopButton1"
        Me.StopButton1.Size = New System.Drawing.Size(75, 75)
        Me.StopButton1.TabIndex = 73
        Me.StopButton1.UseVisualStyleBackColor = True
        '
        'Start1
        '
        Me.Start1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Start1.BackgroundImage = CType(resources.GetObject("Start1.BackgroundImage"), System.Drawing.Image)
        Me.Start1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Start1.Location = New System.Drawing.Point(588, 575)
        Me.Start1.Name = "Start1"
        Me.Start1.Size = New System.Drawing.Size(75, 75)
        Me.Start1.TabIndex = 74
        Me.Start1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 556)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "Process"
        '
        'OutputTextBox1
        '
        Me.OutputTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutputTextBox1.Location = New System.Drawing.Point(12, 575)
        Me.OutputTextBox1.Multiline = True
        Me.OutputTextBox1.Name = "OutputTextBox1"
        Me.OutputTextBox1.ReadOnly = True
        Me.OutputTextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OutputTextBox1.Size = New System.Drawing.Size(559, 81)
        Me.OutputTextBox1.TabIndex = 75
        '
        'DPIBox1
        '
        Me.DPIBox1.FormattingEnabled = True
        Me.DPIBox1.Location = New System.Drawing.Point(12, 27)
        Me.DPIBox1.Name = "DPIBox1"
        Me.DPIBox1.Size = New System.Drawing.Size(70, 21)
        Me.DPIBox1.TabIndex = 77
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(88, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "Output DPI"
        '
        'PaperSize1
        '
        Me.PaperSize1.FormattingEnabled = True
        Me.PaperSize1.Location = New System.Drawing.Point(159, 27)
        Me.PaperSize1.Name = "PaperSize1"
        Me.PaperSize1.Size = New System.Drawing.Size(135, 21)
        Me.PaperSize1.TabIndex = 80
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(300, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Output Paper Size"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(63, 556)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(400, 13)
        Me.ProgressBar1.TabIndex = 82
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(300, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 83
        Me.Label3.Text = "Custom Width """
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(300, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "Custom Height """
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 2
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NumericUpDown1.Location = New System.Drawing.Point(387, 59)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(58, 20)
        Me.NumericUpDown1.TabIndex = 90
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.DecimalPlaces = 2
        Me.NumericUpDown2.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NumericUpDown2.Location = New System.Drawing.Point(387, 90)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(58, 20)
        Me.NumericUpDown2.TabIndex = 91
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(761, 662)
        Me.Controls.Add(Me.NumericUpDown2)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PaperSize1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DPIBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.OutputTextBox1)
        Me.Controls.Add(Me.Start1)
        Me.Controls.Add(Me.StopButton1)
        Me.Controls.Add(Me.RemoveSelected1)
        Me.Controls.Add(Me.UncheckAll1)
        Me.Controls.Add(Me.CheckAll1)
        Me.Controls.Add(Me.MoveUpBtn)
        Me.Controls.Add(Me.MoveDownBtn)
        Me.Controls.Add(Me.View1)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.Controls.Add(Me.AddFiles1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(635, 500)
        Me.Name = "Form1"
        Me.Text = "PDF Simple Scaler"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PDFSimpleScalerHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutPDFSimpleScalerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents AddFiles1 As System.Windows.Forms.Button
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents MoveUpBtn As System.Windows.Forms.Button
    Friend WithEvents MoveDownBtn As System.Windows.Forms.Button
    Friend WithEvents View1 As System.Windows.Forms.Button
    Friend WithEvents RemoveSelected1 As System.Windows.Forms.Button
    Friend WithEvents UncheckAll1 As System.Windows.Forms.Button
    Friend WithEvents CheckAll1 As System.Windows.Forms.Button
    Friend WithEvents StopButton1 As System.Windows.Forms.Button
    Friend WithEvents Start1 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OutputTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DPIBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PaperSize1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown

End Class

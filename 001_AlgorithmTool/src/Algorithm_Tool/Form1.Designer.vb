Namespace Algorithm_Tool
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.StopButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearLogMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.AlgorithmLabel = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LoadFileButton = New System.Windows.Forms.Button()
        Me.LogPathBox = New System.Windows.Forms.TextBox()
        Me.SaveLogCheck = New System.Windows.Forms.CheckBox()
        Me.QuickSearchRadio = New System.Windows.Forms.RadioButton()
        Me.FullSearchRadio = New System.Windows.Forms.RadioButton()
        Me.QuickAndFullRadio = New System.Windows.Forms.RadioButton()
        Me.StopAtFirstCheck = New System.Windows.Forms.CheckBox()
        Me.XPositionNumeric = New System.Windows.Forms.NumericUpDown()
        Me.UseFirstCheck = New System.Windows.Forms.CheckBox()
        Me.SlideoverLabel = New System.Windows.Forms.Label()
        Me.SingleAlgoCheck = New System.Windows.Forms.CheckBox()
        Me.StartLabel = New System.Windows.Forms.Label()
        Me.XStartNumeric = New System.Windows.Forms.NumericUpDown()
        Me.UnknownHashCheck = New System.Windows.Forms.CheckBox()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.AlgorithmCombo = New System.Windows.Forms.ComboBox()
        Me.HashLabel = New System.Windows.Forms.Label()
        Me.HexInputBox = New System.Windows.Forms.TextBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TriesLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Logger = New Logger()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.XPositionNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XStartNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripLabel1, Me.ToolStripButton4, Me.StopButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(748, 39)
        Me.ToolStrip1.TabIndex = 15
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(28, 36)
        Me.ToolStripButton1.Text = "Open New File"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(28, 36)
        Me.ToolStripButton2.Text = "About"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(10, 36)
        Me.ToolStripLabel1.Text = " "
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton4.Text = "Shutdown<$thread.ended>"
        '
        'StopButton
        '
        Me.StopButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StopButton.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.StopButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StopButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StopButton.Name = "ToolStripButton3"
        Me.StopButton.Size = New System.Drawing.Size(28, 36)
        Me.StopButton.Text = "Reset&Clear"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4, Me.ToolStripSeparator2, Me.ProgressBar1, Me.StatusLabel, Me.ToolStripLabel2, Me.ToolStripSeparator1, Me.ToolStripLabel3, Me.TriesLabel})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 452)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(748, 25)
        Me.ToolStrip2.TabIndex = 16
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(200, 22)
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "Status"
        Me.StatusLabel.Size = New System.Drawing.Size(26, 22)
        Me.StatusLabel.Text = "{0}%"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearLogMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(125, 26)
        '
        'ClearLogMenuItem
        '
        Me.ClearLogMenuItem.Name = "ClearLogToolStripMenuItem"
        Me.ClearLogMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.ClearLogMenuItem.Text = "Clear log"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.AlgorithmLabel)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.UnknownHashCheck)
        Me.GroupBox2.Controls.Add(Me.SearchButton)
        Me.GroupBox2.Controls.Add(Me.AlgorithmCombo)
        Me.GroupBox2.Controls.Add(Me.HashLabel)
        Me.GroupBox2.Controls.Add(Me.HexInputBox)
        Me.GroupBox2.Controls.Add(Me.XPositionNumeric)
        Me.GroupBox2.Controls.Add(Me.SingleAlgoCheck)
        Me.GroupBox2.Controls.Add(Me.StartLabel)
        Me.GroupBox2.Controls.Add(Me.SlideoverLabel)
        Me.GroupBox2.Controls.Add(Me.XStartNumeric)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 39)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(748, 172)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Options"
        '
        'AlgorithmLabel
        '
        Me.AlgorithmLabel.AutoSize = True
        Me.AlgorithmLabel.Location = New System.Drawing.Point(10, 55)
        Me.AlgorithmLabel.Name = "Label5"
        Me.AlgorithmLabel.Size = New System.Drawing.Size(50, 13)
        Me.AlgorithmLabel.TabIndex = 27
        Me.AlgorithmLabel.Text = "Hash to:"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.LoadFileButton)
        Me.GroupBox1.Controls.Add(Me.LogPathBox)
        Me.GroupBox1.Controls.Add(Me.SaveLogCheck)
        Me.GroupBox1.Controls.Add(Me.FullSearchRadio)
        Me.GroupBox1.Controls.Add(Me.QuickAndFullRadio)
        Me.GroupBox1.Controls.Add(Me.QuickSearchRadio)
        Me.GroupBox1.Controls.Add(Me.StopAtFirstCheck)
        Me.GroupBox1.Controls.Add(Me.UseFirstCheck)
        Me.GroupBox1.Location = New System.Drawing.Point(406, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 121)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Logbehaviour"
        '
        'LoadFileButton
        '
        Me.LoadFileButton.Location = New System.Drawing.Point(279, 85)
        Me.LoadFileButton.Name = "loadfile"
        Me.LoadFileButton.Size = New System.Drawing.Size(45, 23)
        Me.LoadFileButton.TabIndex = 30
        Me.LoadFileButton.Text = "Path"
        Me.LoadFileButton.UseVisualStyleBackColor = True
        '
        'LogPathBox
        '
        Me.LogPathBox.Enabled = False
        Me.LogPathBox.Location = New System.Drawing.Point(6, 88)
        Me.LogPathBox.Name = "TextBox2"
        Me.LogPathBox.Size = New System.Drawing.Size(267, 20)
        Me.LogPathBox.TabIndex = 29
        '
        'SaveLogCheck
        '
        Me.SaveLogCheck.AutoSize = True
        Me.SaveLogCheck.Location = New System.Drawing.Point(6, 64)
        Me.SaveLogCheck.Name = "Savelog"
        Me.SaveLogCheck.Size = New System.Drawing.Size(138, 17)
        Me.SaveLogCheck.TabIndex = 0
        Me.SaveLogCheck.Text = "Write outputfile..."
        Me.SaveLogCheck.UseVisualStyleBackColor = True
        '
        'QuickSearchRadio
        '
        Me.QuickSearchRadio.AutoSize = True
        Me.QuickSearchRadio.Checked = True
        Me.QuickSearchRadio.Location = New System.Drawing.Point(6, 19)
        Me.QuickSearchRadio.Name = "Quicksearch"
        Me.QuickSearchRadio.Size = New System.Drawing.Size(90, 17)
        Me.QuickSearchRadio.TabIndex = 4
        Me.QuickSearchRadio.TabStop = True
        Me.QuickSearchRadio.Text = "QuckiSearch"
        Me.QuickSearchRadio.UseVisualStyleBackColor = True
        '
        'FullSearchRadio
        '
        Me.FullSearchRadio.AutoSize = True
        Me.FullSearchRadio.Location = New System.Drawing.Point(102, 19)
        Me.FullSearchRadio.Name = "FullSearch"
        Me.FullSearchRadio.Size = New System.Drawing.Size(78, 17)
        Me.FullSearchRadio.TabIndex = 12
        Me.FullSearchRadio.Text = "Full Search"
        Me.FullSearchRadio.UseVisualStyleBackColor = True
        '
        'QuickAndFullRadio
        '
        Me.QuickAndFullRadio.AutoSize = True
        Me.QuickAndFullRadio.Location = New System.Drawing.Point(186, 19)
        Me.QuickAndFullRadio.Name = "QuickAndFull"
        Me.QuickAndFullRadio.Size = New System.Drawing.Size(133, 17)
        Me.QuickAndFullRadio.TabIndex = 13
        Me.QuickAndFullRadio.Text = "Use both algorithms"
        Me.QuickAndFullRadio.UseVisualStyleBackColor = True
        '
        'StopAtFirstCheck
        '
        Me.StopAtFirstCheck.AutoSize = True
        Me.StopAtFirstCheck.Location = New System.Drawing.Point(161, 42)
        Me.StopAtFirstCheck.Name = "StopAtFirst"
        Me.StopAtFirstCheck.Size = New System.Drawing.Size(116, 17)
        Me.StopAtFirstCheck.TabIndex = 10
        Me.StopAtFirstCheck.Text = "Break at first positive match"
        Me.StopAtFirstCheck.UseVisualStyleBackColor = True
        '
        'XPositionNumeric
        '
        Me.XPositionNumeric.Location = New System.Drawing.Point(108, 111)
        Me.XPositionNumeric.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.XPositionNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.XPositionNumeric.Name = "xposition"
        Me.XPositionNumeric.Size = New System.Drawing.Size(89, 20)
        Me.XPositionNumeric.TabIndex = 22
        Me.XPositionNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XPositionNumeric.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UseFirstCheck
        '
        Me.UseFirstCheck.AutoSize = True
        Me.UseFirstCheck.Checked = True
        Me.UseFirstCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UseFirstCheck.Location = New System.Drawing.Point(6, 42)
        Me.UseFirstCheck.Name = "usefirst"
        Me.UseFirstCheck.Size = New System.Drawing.Size(149, 17)
        Me.UseFirstCheck.TabIndex = 23
        Me.UseFirstCheck.Text = "All hashes for Searchstring"
        Me.UseFirstCheck.UseVisualStyleBackColor = True
        '
        'SlideoverLabel
        '
        Me.SlideoverLabel.AutoSize = True
        Me.SlideoverLabel.Location = New System.Drawing.Point(105, 95)
        Me.SlideoverLabel.Name = "Label2"
        Me.SlideoverLabel.Size = New System.Drawing.Size(53, 13)
        Me.SlideoverLabel.TabIndex = 21
        Me.SlideoverLabel.Text = "Slideover"
        '
        'SingleAlgoCheck
        '
        Me.SingleAlgoCheck.AutoSize = True
        Me.SingleAlgoCheck.Location = New System.Drawing.Point(260, 73)
        Me.SingleAlgoCheck.Name = "SingleAlgo"
        Me.SingleAlgoCheck.Size = New System.Drawing.Size(138, 17)
        Me.SingleAlgoCheck.TabIndex = 20
        Me.SingleAlgoCheck.Text = "use only selected Hash"
        Me.SingleAlgoCheck.UseVisualStyleBackColor = True
        '
        'StartLabel
        '
        Me.StartLabel.AutoSize = True
        Me.StartLabel.Location = New System.Drawing.Point(10, 95)
        Me.StartLabel.Name = "Label3"
        Me.StartLabel.Size = New System.Drawing.Size(29, 13)
        Me.StartLabel.TabIndex = 8
        Me.StartLabel.Text = "Start"
        '
        'XStartNumeric
        '
        Me.XStartNumeric.Location = New System.Drawing.Point(13, 111)
        Me.XStartNumeric.Name = "xstart"
        Me.XStartNumeric.Size = New System.Drawing.Size(89, 20)
        Me.XStartNumeric.TabIndex = 11
        Me.XStartNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UnknownHashCheck
        '
        Me.UnknownHashCheck.AutoSize = True
        Me.UnknownHashCheck.Checked = True
        Me.UnknownHashCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UnknownHashCheck.Location = New System.Drawing.Point(298, 34)
        Me.UnknownHashCheck.Name = "Unknownhash"
        Me.UnknownHashCheck.Size = New System.Drawing.Size(100, 17)
        Me.UnknownHashCheck.TabIndex = 25
        Me.UnknownHashCheck.Text = "Hash is unknown"
        Me.UnknownHashCheck.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.UnknownHashCheck.UseVisualStyleBackColor = True
        '
        'SearchButton
        '
        Me.SearchButton.Location = New System.Drawing.Point(13, 137)
        Me.SearchButton.Name = "Button2"
        Me.SearchButton.Size = New System.Drawing.Size(385, 30)
        Me.SearchButton.TabIndex = 1
        Me.SearchButton.Text = "Search"
        Me.SearchButton.UseVisualStyleBackColor = True
        '
        'AlgorithmCombo
        '
        Me.AlgorithmCombo.Enabled = False
        Me.AlgorithmCombo.FormattingEnabled = True
        Me.AlgorithmCombo.Location = New System.Drawing.Point(13, 71)
        Me.AlgorithmCombo.Name = "ComboBox1"
        Me.AlgorithmCombo.Size = New System.Drawing.Size(241, 21)
        Me.AlgorithmCombo.TabIndex = 19
        '
        'HashLabel
        '
        Me.HashLabel.AutoSize = True
        Me.HashLabel.Location = New System.Drawing.Point(10, 16)
        Me.HashLabel.Name = "Label1"
        Me.HashLabel.Size = New System.Drawing.Size(32, 13)
        Me.HashLabel.TabIndex = 9
        Me.HashLabel.Text = "Hash"
        '
        'HexInputBox
        '
        Me.HexInputBox.Location = New System.Drawing.Point(13, 32)
        Me.HexInputBox.MaxLength = 64
        Me.HexInputBox.Name = "TextBox1"
        Me.HexInputBox.Size = New System.Drawing.Size(279, 20)
        Me.HexInputBox.TabIndex = 2
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Checksumanalyzer"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(104, 26)
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CloseMenuItem.Text = "Close"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel2.IsLink = True
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(86, 22)
        Me.ToolStripLabel2.Text = "Home Website"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripLabel3.Text = "<filesize>"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TriesLabel
        '
        Me.TriesLabel.Name = "xtries"
        Me.TriesLabel.Size = New System.Drawing.Size(24, 22)
        Me.TriesLabel.Text = "X%"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(82, 22)
        Me.ToolStripLabel4.Text = "Status: Idle"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Logger
        '
        Me.Logger.AutoWordSelection = True
        Me.Logger.BackColor = System.Drawing.Color.White
        Me.Logger.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Logger.DetectUrls = False
        Me.Logger.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Logger.ForeColor = System.Drawing.Color.Black
        Me.Logger.Location = New System.Drawing.Point(0, 217)
        Me.Logger.Name = "xlog"
        Me.Logger.ReadOnly = True
        Me.Logger.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedBoth
        Me.Logger.ScrollToRecentMessages = True
        Me.Logger.ShowSelectionMargin = True
        Me.Logger.Size = New System.Drawing.Size(748, 235)
        Me.Logger.TabIndex = 20
        Me.Logger.Text = ""
        Me.Logger.WordWrap = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(748, 477)
        Me.Controls.Add(Me.Logger)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Checksbyte Analyzer by SYDADEX"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.XPositionNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XStartNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearLogMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents QuickSearchRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FullSearchRadio As System.Windows.Forms.RadioButton
    Friend WithEvents QuickAndFullRadio As System.Windows.Forms.RadioButton
    Friend WithEvents StopAtFirstCheck As System.Windows.Forms.CheckBox
    Friend WithEvents XPositionNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents UseFirstCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SlideoverLabel As System.Windows.Forms.Label
    Friend WithEvents SingleAlgoCheck As System.Windows.Forms.CheckBox
    Friend WithEvents StartLabel As System.Windows.Forms.Label
    Friend WithEvents XStartNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents UnknownHashCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents AlgorithmCombo As System.Windows.Forms.ComboBox
    Friend WithEvents HashLabel As System.Windows.Forms.Label
    Friend WithEvents HexInputBox As System.Windows.Forms.TextBox
    Friend WithEvents AlgorithmLabel As System.Windows.Forms.Label
    Friend WithEvents LoadFileButton As System.Windows.Forms.Button
    Friend WithEvents LogPathBox As System.Windows.Forms.TextBox
    Friend WithEvents SaveLogCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Logger As Logger
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TriesLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator

End Class
End Namespace

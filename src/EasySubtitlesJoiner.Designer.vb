<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EasySubtitlesJoiner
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EasySubtitlesJoiner))
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.TextBox_SubTexts = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ComboBox_Encoding = New System.Windows.Forms.ComboBox()
        Me.Button_Clear = New System.Windows.Forms.Button()
        Me.Button_ShowHide = New System.Windows.Forms.Button()
        Me.Button_About = New System.Windows.Forms.Button()
        Me.Button_Donate = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Timer_FadeIn = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Animate = New System.Windows.Forms.Timer(Me.components)
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Button_Plus = New System.Windows.Forms.Button()
        Me.Button_RestoreTime = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_Minus = New System.Windows.Forms.Button()
        Me.ComboBox_Format = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Button_Save
        '
        Me.Button_Save.Enabled = False
        Me.Button_Save.Location = New System.Drawing.Point(236, 214)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(75, 23)
        Me.Button_Save.TabIndex = 2
        Me.Button_Save.Text = "Save As"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'TextBox_SubTexts
        '
        Me.TextBox_SubTexts.Location = New System.Drawing.Point(523, 12)
        Me.TextBox_SubTexts.Multiline = True
        Me.TextBox_SubTexts.Name = "TextBox_SubTexts"
        Me.TextBox_SubTexts.ReadOnly = True
        Me.TextBox_SubTexts.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_SubTexts.Size = New System.Drawing.Size(450, 190)
        Me.TextBox_SubTexts.TabIndex = 7
        Me.TextBox_SubTexts.Visible = False
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'ComboBox_Encoding
        '
        Me.ComboBox_Encoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Encoding.FormattingEnabled = True
        Me.ComboBox_Encoding.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ComboBox_Encoding.Location = New System.Drawing.Point(12, 215)
        Me.ComboBox_Encoding.Name = "ComboBox_Encoding"
        Me.ComboBox_Encoding.Size = New System.Drawing.Size(136, 21)
        Me.ComboBox_Encoding.Sorted = True
        Me.ComboBox_Encoding.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ComboBox_Encoding, "Encoding")
        '
        'Button_Clear
        '
        Me.Button_Clear.Enabled = False
        Me.Button_Clear.Location = New System.Drawing.Point(155, 214)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(75, 23)
        Me.Button_Clear.TabIndex = 1
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = True
        '
        'Button_ShowHide
        '
        Me.Button_ShowHide.Location = New System.Drawing.Point(479, 214)
        Me.Button_ShowHide.Name = "Button_ShowHide"
        Me.Button_ShowHide.Size = New System.Drawing.Size(28, 23)
        Me.Button_ShowHide.TabIndex = 5
        Me.Button_ShowHide.Text = "->"
        Me.Button_ShowHide.UseVisualStyleBackColor = True
        '
        'Button_About
        '
        Me.Button_About.Location = New System.Drawing.Point(398, 214)
        Me.Button_About.Name = "Button_About"
        Me.Button_About.Size = New System.Drawing.Size(75, 23)
        Me.Button_About.TabIndex = 4
        Me.Button_About.Text = "About"
        Me.Button_About.UseVisualStyleBackColor = True
        '
        'Button_Donate
        '
        Me.Button_Donate.Location = New System.Drawing.Point(317, 214)
        Me.Button_Donate.Name = "Button_Donate"
        Me.Button_Donate.Size = New System.Drawing.Size(75, 23)
        Me.Button_Donate.TabIndex = 3
        Me.Button_Donate.Text = "Donate"
        Me.Button_Donate.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.BackgroundImage = CType(resources.GetObject("ListView1.BackgroundImage"), System.Drawing.Image)
        Me.ListView1.BackgroundImageTiled = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView1.ForeColor = System.Drawing.Color.Black
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(12, 12)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(495, 190)
        Me.ListView1.TabIndex = 8
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "File"
        Me.ColumnHeader1.Width = 182
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Start time"
        Me.ColumnHeader2.Width = 103
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "End time"
        Me.ColumnHeader3.Width = 103
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Numbers"
        Me.ColumnHeader4.Width = 85
        '
        'Timer_FadeIn
        '
        Me.Timer_FadeIn.Interval = 4
        '
        'Timer_Animate
        '
        Me.Timer_Animate.Interval = 5
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.BackColor = System.Drawing.Color.White
        Me.MaskedTextBox1.Enabled = False
        Me.MaskedTextBox1.ForeColor = System.Drawing.Color.Black
        Me.MaskedTextBox1.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.MaskedTextBox1.Location = New System.Drawing.Point(523, 215)
        Me.MaskedTextBox1.Mask = "00:00:00:000"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.ResetOnSpace = False
        Me.MaskedTextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MaskedTextBox1.Size = New System.Drawing.Size(79, 20)
        Me.MaskedTextBox1.TabIndex = 21
        Me.MaskedTextBox1.Text = "000000000"
        Me.MaskedTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button_Plus
        '
        Me.Button_Plus.Enabled = False
        Me.Button_Plus.Location = New System.Drawing.Point(642, 214)
        Me.Button_Plus.Name = "Button_Plus"
        Me.Button_Plus.Size = New System.Drawing.Size(28, 23)
        Me.Button_Plus.TabIndex = 22
        Me.Button_Plus.Text = "+"
        Me.ToolTip1.SetToolTip(Me.Button_Plus, "Set Later ( Delay )")
        Me.Button_Plus.UseVisualStyleBackColor = True
        '
        'Button_RestoreTime
        '
        Me.Button_RestoreTime.Enabled = False
        Me.Button_RestoreTime.Location = New System.Drawing.Point(608, 214)
        Me.Button_RestoreTime.Name = "Button_RestoreTime"
        Me.Button_RestoreTime.Size = New System.Drawing.Size(28, 23)
        Me.Button_RestoreTime.TabIndex = 24
        Me.Button_RestoreTime.Text = "R"
        Me.ToolTip1.SetToolTip(Me.Button_RestoreTime, "Restore")
        Me.Button_RestoreTime.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Button_Minus
        '
        Me.Button_Minus.Enabled = False
        Me.Button_Minus.Location = New System.Drawing.Point(676, 214)
        Me.Button_Minus.Name = "Button_Minus"
        Me.Button_Minus.Size = New System.Drawing.Size(28, 23)
        Me.Button_Minus.TabIndex = 27
        Me.Button_Minus.Text = "-"
        Me.ToolTip1.SetToolTip(Me.Button_Minus, "Set Earlier")
        Me.Button_Minus.UseVisualStyleBackColor = True
        '
        'ComboBox_Format
        '
        Me.ComboBox_Format.BackColor = System.Drawing.Color.White
        Me.ComboBox_Format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Format.ForeColor = System.Drawing.Color.Black
        Me.ComboBox_Format.Items.AddRange(New Object() {"ABC iView (*.xml)", "AQTitle (*.aqt)", "ATS ISS (*.ats)", "Adobe Encore (*.txt)", "Adobe Encore (line/tabs) (*.txt)", "Adobe Encore (tabs) (*.txt)", "Adobe Encore NTSC (*.txt)", "Adobe Encore w. line# (*.txt)", "Advanced Sub Station Alpha (*.ass)", "Avid Caption (*.txt)", "Belle Nuit Subtitler (*.stp)", "Captionate (*.xml)", "Captionate MS (*.xml)", "Caraoke Xml (*.crk)", "Csv (*.csv)", "D-Cinema interop (*.xml)", "D-Cinema smpte (*.xml)", "DVD Studio Pro (*.STL)", "DVD Studio Pro with space (*.STL)", "DVDSubtitle (*.sub)", "DigiBeta (*.txt)", "EEG 708 (*.xml)", "F4 Rich Text Format (*.rtf)", "F4 Text (*.txt)", "F4 Xml (*.xml)", "FAB Subtitler (*.txt)", "Final Cut Pro Test Xml (*.xml)", "Final Cut Pro X Xml (*.fcpxml)", "Final Cut Pro Xml (*.xml)", "Flash Xml (*.xml)", "GPAC TTXT (*.ttxt)", "JSON (*.json)", "JSON Type 2 (*.json)", "JSON Type 3 (*.json)", "MPlayer2 (*.mpl)", "MicroDVD (*.sub)", "Midway Inscriber CG-X (*.txt)", "OpenDVT (*.xml)", "PE2 (*.txt)", "PList Caption xml (*.caption)", "Pinnacle Impression (*.txt)", "QuickTime text (*.txt)", "RealTime (*.rt)", "Rhozet Harmonic (*.xml)", "SAMI (*.smi)", "Scenarist (*.txt)", "Scenarist Closed Captions (*.scc)", "SoftNi sub (*.sub)", "Sony DVDArchitect (*.sub)", "Sony DVDArchitect Explicit duration (*.sub)", "Sony DVDArchitect Tabs (*.sub)", "Sony DVDArchitect line/duration (*.txt)", "Sony DVDArchitect w. line# (*.sub)", "Spruce Subtitle File (*.stl)", "Spruce Subtitle With Space (*.stl)", "Structured titles (*.txt)", "Sub Station Alpha (*.ssa)", "SubRip (*.srt)", "SubViewer 1.0 (*.sub)", "SubViewer 2.0 (*.sub)", "Subtitle Editor Project (*.xml)", "Swift text (*.txt)", "TMPGEnc VME (*.xsubtitle)", "TMPlayer (*.txt)", "Timed Text 1.0 (*.xml)", "Timed Text draft 2006-04 (*.xml)", "Timed Text draft 2006-10 (*.xml)", "TitleExchange Pro (*.txt)", "Tmpeg Encoder Text (*.subtitle)", "Transcriber Xml (*.trs)", "TurboTitler (*.tts)", "UT Subtitle xml (*.xml)", "UTX (*.utx)", "UTX (frames) (*.utx)", "Ulead subtitle format (*.txt)", "Unknown 10 (*.txt)", "Unknown 11 (*.sub)", "Unknown 12 (*.txt)", "Unknown 13 (*.xml)", "Unknown 14 (*.xml)", "Unknown 15 (*.xml)", "Unknown 16 (*.cip)", "Unknown 17 (*.txt)", "Unknown 20 (*.C)", "Unknown 4 (*.sub)", "Unknown 5 (*.xml)", "Unknown 6 (*.titl)", "Unknown1 (*.txt)", "Unknown18 (*.txt)", "Unknown19 (*.xml)", "Unknown2 (*.txt)", "Unknown3 (*.txt)", "Unknown7 (*.txt)", "Unknown8 (*.txt)", "Unknown9 (*.html)", "WebVTT (*.vtt)", "Xml (*.xml)", "YouTube Annotations (*.xml)", "Youtube sbv (*.sbv)", "Zero G (*.zeg)"})
        Me.ComboBox_Format.Location = New System.Drawing.Point(710, 215)
        Me.ComboBox_Format.MaxDropDownItems = 10
        Me.ComboBox_Format.Name = "ComboBox_Format"
        Me.ComboBox_Format.Size = New System.Drawing.Size(230, 21)
        Me.ComboBox_Format.TabIndex = 28
        Me.ComboBox_Format.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ComboBox_Format, "Output Format")
        '
        'EasySubtitlesJoiner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(519, 248)
        Me.Controls.Add(Me.ComboBox_Format)
        Me.Controls.Add(Me.Button_Minus)
        Me.Controls.Add(Me.Button_RestoreTime)
        Me.Controls.Add(Me.Button_Plus)
        Me.Controls.Add(Me.MaskedTextBox1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Button_Donate)
        Me.Controls.Add(Me.Button_About)
        Me.Controls.Add(Me.Button_ShowHide)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.ComboBox_Encoding)
        Me.Controls.Add(Me.TextBox_SubTexts)
        Me.Controls.Add(Me.Button_Save)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(991, 277)
        Me.MinimumSize = New System.Drawing.Size(525, 277)
        Me.Name = "EasySubtitlesJoiner"
        Me.Opacity = 0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Easy Subtitles Joiner - Copyright © EVNEFEN 2012"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents TextBox_SubTexts As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ComboBox_Encoding As System.Windows.Forms.ComboBox
    Friend WithEvents Button_Clear As System.Windows.Forms.Button
    Friend WithEvents Button_ShowHide As System.Windows.Forms.Button
    Friend WithEvents Button_About As System.Windows.Forms.Button
    Friend WithEvents Button_Donate As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Timer_FadeIn As System.Windows.Forms.Timer
    Friend WithEvents Timer_Animate As System.Windows.Forms.Timer
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Button_Plus As System.Windows.Forms.Button
    Friend WithEvents Button_RestoreTime As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button_Minus As System.Windows.Forms.Button
    Friend WithEvents ComboBox_Format As System.Windows.Forms.ComboBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainWindow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainWindow))
        Me.pnlSlides = New System.Windows.Forms.Panel
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemLoadSlideShow = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemSaveSlideShow = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.SlidesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemRemoveAll = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemRemoveSelected = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemAddFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemAddIndividual = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemEnableAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ScreenSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X900ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X900WideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X800ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X800WideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X768ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X768WideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlPhotoStart = New System.Windows.Forms.Panel
        Me.picPhotoStart = New System.Windows.Forms.PictureBox
        Me.pnlPhotoFinish = New System.Windows.Forms.Panel
        Me.picPhotoFinish = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.RestoreMinButton1 = New System.Windows.Forms.Button
        Me.RestoreMinButton2 = New System.Windows.Forms.Button
        Me.PlayFromStartButton = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.RestoreMaxButton1 = New System.Windows.Forms.Button
        Me.RestoreMaxButton2 = New System.Windows.Forms.Button
        Me.PlayFromSlideButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label4 = New System.Windows.Forms.Label
        Me.MenuStrip1.SuspendLayout()
        Me.pnlPhotoStart.SuspendLayout()
        CType(Me.picPhotoStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPhotoFinish.SuspendLayout()
        CType(Me.picPhotoFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSlides
        '
        Me.pnlSlides.AllowDrop = True
        Me.pnlSlides.AutoScroll = True
        Me.pnlSlides.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSlides.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSlides.Location = New System.Drawing.Point(0, 341)
        Me.pnlSlides.Name = "pnlSlides"
        Me.pnlSlides.Size = New System.Drawing.Size(940, 144)
        Me.pnlSlides.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SlidesToolStripMenuItem, Me.ScreenSizeToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(940, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuitemLoadSlideShow, Me.menuitemSaveSlideShow, Me.menuitemExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'menuitemLoadSlideShow
        '
        Me.menuitemLoadSlideShow.Name = "menuitemLoadSlideShow"
        Me.menuitemLoadSlideShow.Size = New System.Drawing.Size(148, 22)
        Me.menuitemLoadSlideShow.Text = "Load Slideshow"
        '
        'menuitemSaveSlideShow
        '
        Me.menuitemSaveSlideShow.Name = "menuitemSaveSlideShow"
        Me.menuitemSaveSlideShow.Size = New System.Drawing.Size(148, 22)
        Me.menuitemSaveSlideShow.Text = "Save Slideshow"
        '
        'menuitemExit
        '
        Me.menuitemExit.Name = "menuitemExit"
        Me.menuitemExit.Size = New System.Drawing.Size(148, 22)
        Me.menuitemExit.Text = "Exit"
        '
        'SlidesToolStripMenuItem
        '
        Me.SlidesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuitemRemoveAll, Me.menuitemRemoveSelected, Me.menuitemAddFolder, Me.menuitemAddIndividual, Me.menuitemEnableAll})
        Me.SlidesToolStripMenuItem.Name = "SlidesToolStripMenuItem"
        Me.SlidesToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.SlidesToolStripMenuItem.Text = "Slides"
        '
        'menuitemRemoveAll
        '
        Me.menuitemRemoveAll.Name = "menuitemRemoveAll"
        Me.menuitemRemoveAll.Size = New System.Drawing.Size(184, 22)
        Me.menuitemRemoveAll.Text = "Remove all slides"
        '
        'menuitemRemoveSelected
        '
        Me.menuitemRemoveSelected.Name = "menuitemRemoveSelected"
        Me.menuitemRemoveSelected.Size = New System.Drawing.Size(184, 22)
        Me.menuitemRemoveSelected.Text = "Remove disabled slides"
        '
        'menuitemAddFolder
        '
        Me.menuitemAddFolder.Name = "menuitemAddFolder"
        Me.menuitemAddFolder.Size = New System.Drawing.Size(184, 22)
        Me.menuitemAddFolder.Text = "Add folder of slides"
        '
        'menuitemAddIndividual
        '
        Me.menuitemAddIndividual.Name = "menuitemAddIndividual"
        Me.menuitemAddIndividual.Size = New System.Drawing.Size(184, 22)
        Me.menuitemAddIndividual.Text = "Add individual slides"
        '
        'menuitemEnableAll
        '
        Me.menuitemEnableAll.Name = "menuitemEnableAll"
        Me.menuitemEnableAll.Size = New System.Drawing.Size(184, 22)
        Me.menuitemEnableAll.Text = "Enable all slides"
        '
        'ScreenSizeToolStripMenuItem
        '
        Me.ScreenSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.X900ToolStripMenuItem, Me.X900WideToolStripMenuItem, Me.X800ToolStripMenuItem, Me.X800WideToolStripMenuItem, Me.X768ToolStripMenuItem, Me.X768WideToolStripMenuItem})
        Me.ScreenSizeToolStripMenuItem.Name = "ScreenSizeToolStripMenuItem"
        Me.ScreenSizeToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.ScreenSizeToolStripMenuItem.Text = "Screen size"
        '
        'X900ToolStripMenuItem
        '
        Me.X900ToolStripMenuItem.Name = "X900ToolStripMenuItem"
        Me.X900ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.X900ToolStripMenuItem.Text = "1440 x 900"
        '
        'X900WideToolStripMenuItem
        '
        Me.X900WideToolStripMenuItem.Name = "X900WideToolStripMenuItem"
        Me.X900WideToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.X900WideToolStripMenuItem.Text = "1440 x 900 wide"
        '
        'X800ToolStripMenuItem
        '
        Me.X800ToolStripMenuItem.Name = "X800ToolStripMenuItem"
        Me.X800ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.X800ToolStripMenuItem.Text = "1280 x 800"
        '
        'X800WideToolStripMenuItem
        '
        Me.X800WideToolStripMenuItem.Name = "X800WideToolStripMenuItem"
        Me.X800WideToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.X800WideToolStripMenuItem.Text = "1280 x 800 wide"
        '
        'X768ToolStripMenuItem
        '
        Me.X768ToolStripMenuItem.Name = "X768ToolStripMenuItem"
        Me.X768ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.X768ToolStripMenuItem.Text = "1024 x 768"
        '
        'X768WideToolStripMenuItem
        '
        Me.X768WideToolStripMenuItem.Name = "X768WideToolStripMenuItem"
        Me.X768WideToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.X768WideToolStripMenuItem.Text = "1024 x 768 wide"
        '
        'pnlPhotoStart
        '
        Me.pnlPhotoStart.BackColor = System.Drawing.Color.Black
        Me.pnlPhotoStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlPhotoStart.Controls.Add(Me.picPhotoStart)
        Me.pnlPhotoStart.Location = New System.Drawing.Point(6, 5)
        Me.pnlPhotoStart.Name = "pnlPhotoStart"
        Me.pnlPhotoStart.Size = New System.Drawing.Size(360, 225)
        Me.pnlPhotoStart.TabIndex = 3
        '
        'picPhotoStart
        '
        Me.picPhotoStart.BackColor = System.Drawing.Color.Black
        Me.picPhotoStart.Location = New System.Drawing.Point(61, 28)
        Me.picPhotoStart.Name = "picPhotoStart"
        Me.picPhotoStart.Size = New System.Drawing.Size(218, 157)
        Me.picPhotoStart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPhotoStart.TabIndex = 0
        Me.picPhotoStart.TabStop = False
        '
        'pnlPhotoFinish
        '
        Me.pnlPhotoFinish.BackColor = System.Drawing.Color.Black
        Me.pnlPhotoFinish.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlPhotoFinish.Controls.Add(Me.picPhotoFinish)
        Me.pnlPhotoFinish.Location = New System.Drawing.Point(418, 5)
        Me.pnlPhotoFinish.Name = "pnlPhotoFinish"
        Me.pnlPhotoFinish.Size = New System.Drawing.Size(360, 225)
        Me.pnlPhotoFinish.TabIndex = 4
        '
        'picPhotoFinish
        '
        Me.picPhotoFinish.BackColor = System.Drawing.Color.Black
        Me.picPhotoFinish.Location = New System.Drawing.Point(82, 35)
        Me.picPhotoFinish.Name = "picPhotoFinish"
        Me.picPhotoFinish.Size = New System.Drawing.Size(205, 160)
        Me.picPhotoFinish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPhotoFinish.TabIndex = 0
        Me.picPhotoFinish.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(372, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 30)
        Me.Label1.TabIndex = 5
        '
        'RestoreMinButton1
        '
        Me.RestoreMinButton1.Location = New System.Drawing.Point(6, 245)
        Me.RestoreMinButton1.Name = "RestoreMinButton1"
        Me.RestoreMinButton1.Size = New System.Drawing.Size(88, 24)
        Me.RestoreMinButton1.TabIndex = 6
        Me.RestoreMinButton1.Text = "Restore to min"
        Me.RestoreMinButton1.UseVisualStyleBackColor = True
        '
        'RestoreMinButton2
        '
        Me.RestoreMinButton2.Location = New System.Drawing.Point(595, 245)
        Me.RestoreMinButton2.Name = "RestoreMinButton2"
        Me.RestoreMinButton2.Size = New System.Drawing.Size(88, 24)
        Me.RestoreMinButton2.TabIndex = 7
        Me.RestoreMinButton2.Text = "Restore to min"
        Me.RestoreMinButton2.UseVisualStyleBackColor = True
        '
        'PlayFromStartButton
        '
        Me.PlayFromStartButton.Location = New System.Drawing.Point(808, 38)
        Me.PlayFromStartButton.Name = "PlayFromStartButton"
        Me.PlayFromStartButton.Size = New System.Drawing.Size(100, 51)
        Me.PlayFromStartButton.TabIndex = 8
        Me.PlayFromStartButton.Text = "Start slide show from the beginning"
        Me.PlayFromStartButton.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(229, 250)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(96, 17)
        Me.CheckBox1.TabIndex = 9
        Me.CheckBox1.Text = "Pan and Zoom"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 1
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NumericUpDown1.Location = New System.Drawing.Point(341, 249)
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(56, 20)
        Me.NumericUpDown1.TabIndex = 10
        Me.NumericUpDown1.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(338, 233)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Duration (s)"
        '
        'RestoreMaxButton1
        '
        Me.RestoreMaxButton1.Location = New System.Drawing.Point(100, 245)
        Me.RestoreMaxButton1.Name = "RestoreMaxButton1"
        Me.RestoreMaxButton1.Size = New System.Drawing.Size(88, 24)
        Me.RestoreMaxButton1.TabIndex = 12
        Me.RestoreMaxButton1.Text = "Restore to max"
        Me.RestoreMaxButton1.UseVisualStyleBackColor = True
        '
        'RestoreMaxButton2
        '
        Me.RestoreMaxButton2.Location = New System.Drawing.Point(689, 245)
        Me.RestoreMaxButton2.Name = "RestoreMaxButton2"
        Me.RestoreMaxButton2.Size = New System.Drawing.Size(88, 24)
        Me.RestoreMaxButton2.TabIndex = 13
        Me.RestoreMaxButton2.Text = "Restore to max"
        Me.RestoreMaxButton2.UseVisualStyleBackColor = True
        '
        'PlayFromSlideButton
        '
        Me.PlayFromSlideButton.Location = New System.Drawing.Point(808, 95)
        Me.PlayFromSlideButton.Name = "PlayFromSlideButton"
        Me.PlayFromSlideButton.Size = New System.Drawing.Size(100, 51)
        Me.PlayFromSlideButton.TabIndex = 8
        Me.PlayFromSlideButton.Text = "Start slide show from this slide"
        Me.PlayFromSlideButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 325)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(761, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Drag images, folders or slideshows onto the panel below. Select a slide to edit u" & _
            "sing the LEFT mouse button. Drag slides around using the RIGHT mouse button."
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(808, 170)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(120, 162)
        Me.RichTextBox1.TabIndex = 15
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.RestoreMaxButton2)
        Me.Panel1.Controls.Add(Me.RestoreMaxButton1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.RestoreMinButton2)
        Me.Panel1.Controls.Add(Me.RestoreMinButton1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.pnlPhotoFinish)
        Me.Panel1.Controls.Add(Me.pnlPhotoStart)
        Me.Panel1.Location = New System.Drawing.Point(6, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 280)
        Me.Panel1.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(433, 246)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Test"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(170, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Label4"
        '
        'MainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 485)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PlayFromSlideButton)
        Me.Controls.Add(Me.PlayFromStartButton)
        Me.Controls.Add(Me.pnlSlides)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainWindow"
        Me.Text = "Slide Show Creator"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnlPhotoStart.ResumeLayout(False)
        CType(Me.picPhotoStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPhotoFinish.ResumeLayout(False)
        CType(Me.picPhotoFinish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlSlides As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents pnlPhotoStart As System.Windows.Forms.Panel
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitemLoadSlideShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picPhotoStart As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPhotoFinish As System.Windows.Forms.Panel
    Friend WithEvents picPhotoFinish As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RestoreMinButton1 As System.Windows.Forms.Button
    Friend WithEvents RestoreMinButton2 As System.Windows.Forms.Button
    Friend WithEvents PlayFromStartButton As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents menuitemSaveSlideShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SlidesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitemRemoveAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitemRemoveSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitemAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitemAddIndividual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitemEnableAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreMaxButton1 As System.Windows.Forms.Button
    Friend WithEvents RestoreMaxButton2 As System.Windows.Forms.Button
    Friend WithEvents ScreenSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X900ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X900WideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X800ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X800WideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlayFromSlideButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents X768ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X768WideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class

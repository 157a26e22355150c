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
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemSaveSlideShow = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.SlidesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemAddIndividual = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemAddFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.menuitemRemoveAll = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemRemoveSelected = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.menuitemEnableAll = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetAllSlidesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScreenSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X768ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X768WideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.X800ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.X900ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlPhotoStart = New System.Windows.Forms.Panel
        Me.picPhotoStart = New System.Windows.Forms.PictureBox
        Me.pnlPhotoFinish = New System.Windows.Forms.Panel
        Me.picPhotoFinish = New System.Windows.Forms.PictureBox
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
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label5 = New System.Windows.Forms.Label
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MenuStrip1.SuspendLayout()
        Me.pnlPhotoStart.SuspendLayout()
        CType(Me.picPhotoStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPhotoFinish.SuspendLayout()
        CType(Me.picPhotoFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlSlides
        '
        Me.pnlSlides.AllowDrop = True
        Me.pnlSlides.AutoScroll = True
        Me.pnlSlides.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSlides.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSlides.Location = New System.Drawing.Point(0, 371)
        Me.pnlSlides.Name = "pnlSlides"
        Me.pnlSlides.Size = New System.Drawing.Size(970, 156)
        Me.pnlSlides.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SlidesToolStripMenuItem, Me.ScreenSizeToolStripMenuItem, Me.HelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(970, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuitemLoadSlideShow, Me.ToolStripMenuItem6, Me.menuitemSaveSlideShow, Me.ToolStripMenuItem8, Me.menuitemExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'menuitemLoadSlideShow
        '
        Me.menuitemLoadSlideShow.Name = "menuitemLoadSlideShow"
        Me.menuitemLoadSlideShow.Size = New System.Drawing.Size(196, 22)
        Me.menuitemLoadSlideShow.Text = "Load New Slideshow"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem6.Text = "Append Slideshow"
        '
        'menuitemSaveSlideShow
        '
        Me.menuitemSaveSlideShow.Name = "menuitemSaveSlideShow"
        Me.menuitemSaveSlideShow.Size = New System.Drawing.Size(196, 22)
        Me.menuitemSaveSlideShow.Text = "Save Slideshow"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem8.Text = "Set default parameters"
        '
        'menuitemExit
        '
        Me.menuitemExit.Name = "menuitemExit"
        Me.menuitemExit.Size = New System.Drawing.Size(196, 22)
        Me.menuitemExit.Text = "Exit"
        '
        'SlidesToolStripMenuItem
        '
        Me.SlidesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuitemAddIndividual, Me.menuitemAddFolder, Me.ToolStripMenuItem1, Me.ToolStripMenuItem5, Me.ToolStripSeparator1, Me.menuitemRemoveAll, Me.menuitemRemoveSelected, Me.ToolStripSeparator2, Me.menuitemEnableAll, Me.SortByNumberToolStripMenuItem, Me.ToolStripMenuItem7, Me.ResetAllSlidesToolStripMenuItem})
        Me.SlidesToolStripMenuItem.Name = "SlidesToolStripMenuItem"
        Me.SlidesToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.SlidesToolStripMenuItem.Text = "Slides"
        '
        'menuitemAddIndividual
        '
        Me.menuitemAddIndividual.Name = "menuitemAddIndividual"
        Me.menuitemAddIndividual.Size = New System.Drawing.Size(208, 22)
        Me.menuitemAddIndividual.Text = "Add individual slides"
        '
        'menuitemAddFolder
        '
        Me.menuitemAddFolder.Name = "menuitemAddFolder"
        Me.menuitemAddFolder.Size = New System.Drawing.Size(208, 22)
        Me.menuitemAddFolder.Text = "Add folder of slides"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(208, 22)
        Me.ToolStripMenuItem1.Text = "Add blank slide ..."
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(208, 22)
        Me.ToolStripMenuItem5.Text = "Add terminal slide"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(205, 6)
        '
        'menuitemRemoveAll
        '
        Me.menuitemRemoveAll.Name = "menuitemRemoveAll"
        Me.menuitemRemoveAll.Size = New System.Drawing.Size(208, 22)
        Me.menuitemRemoveAll.Text = "Remove all slides"
        '
        'menuitemRemoveSelected
        '
        Me.menuitemRemoveSelected.Name = "menuitemRemoveSelected"
        Me.menuitemRemoveSelected.Size = New System.Drawing.Size(208, 22)
        Me.menuitemRemoveSelected.Text = "Remove all disabled slides"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(205, 6)
        '
        'menuitemEnableAll
        '
        Me.menuitemEnableAll.Name = "menuitemEnableAll"
        Me.menuitemEnableAll.Size = New System.Drawing.Size(208, 22)
        Me.menuitemEnableAll.Text = "Enable all slides"
        '
        'SortByNumberToolStripMenuItem
        '
        Me.SortByNumberToolStripMenuItem.Name = "SortByNumberToolStripMenuItem"
        Me.SortByNumberToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.SortByNumberToolStripMenuItem.Text = "Sort slides by number"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OffToolStripMenuItem, Me.OnToolStripMenuItem})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(208, 22)
        Me.ToolStripMenuItem7.Text = "Set all pause flags to..."
        '
        'OffToolStripMenuItem
        '
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.OffToolStripMenuItem.Text = "Off"
        '
        'OnToolStripMenuItem
        '
        Me.OnToolStripMenuItem.Name = "OnToolStripMenuItem"
        Me.OnToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.OnToolStripMenuItem.Text = "On"
        '
        'ResetAllSlidesToolStripMenuItem
        '
        Me.ResetAllSlidesToolStripMenuItem.Name = "ResetAllSlidesToolStripMenuItem"
        Me.ResetAllSlidesToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ResetAllSlidesToolStripMenuItem.Text = "Reset all slides"
        '
        'ScreenSizeToolStripMenuItem
        '
        Me.ScreenSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.X768ToolStripMenuItem, Me.X768WideToolStripMenuItem, Me.ToolStripMenuItem2, Me.X800ToolStripMenuItem, Me.X900ToolStripMenuItem, Me.ToolStripMenuItem3, Me.CustomSizeToolStripMenuItem})
        Me.ScreenSizeToolStripMenuItem.Name = "ScreenSizeToolStripMenuItem"
        Me.ScreenSizeToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.ScreenSizeToolStripMenuItem.Text = "Screen size"
        '
        'X768ToolStripMenuItem
        '
        Me.X768ToolStripMenuItem.Name = "X768ToolStripMenuItem"
        Me.X768ToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.X768ToolStripMenuItem.Text = "1024 x 768 monitor"
        '
        'X768WideToolStripMenuItem
        '
        Me.X768WideToolStripMenuItem.Name = "X768WideToolStripMenuItem"
        Me.X768WideToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.X768WideToolStripMenuItem.Text = "1024 x 768 widescreen TV"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem2.Text = "1280 x 720 HDTV"
        '
        'X800ToolStripMenuItem
        '
        Me.X800ToolStripMenuItem.Name = "X800ToolStripMenuItem"
        Me.X800ToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.X800ToolStripMenuItem.Text = "1280 x 800 monitor"
        '
        'X900ToolStripMenuItem
        '
        Me.X900ToolStripMenuItem.Name = "X900ToolStripMenuItem"
        Me.X900ToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.X900ToolStripMenuItem.Text = "1440 x 900 monitor"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem3.Text = "1920 x 1080 HDTV"
        '
        'CustomSizeToolStripMenuItem
        '
        Me.CustomSizeToolStripMenuItem.Name = "CustomSizeToolStripMenuItem"
        Me.CustomSizeToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.CustomSizeToolStripMenuItem.Text = "Custom size"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'pnlPhotoStart
        '
        Me.pnlPhotoStart.BackColor = System.Drawing.Color.Black
        Me.pnlPhotoStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlPhotoStart.Controls.Add(Me.picPhotoStart)
        Me.pnlPhotoStart.Location = New System.Drawing.Point(4, 5)
        Me.pnlPhotoStart.Name = "pnlPhotoStart"
        Me.pnlPhotoStart.Size = New System.Drawing.Size(360, 220)
        Me.pnlPhotoStart.TabIndex = 3
        '
        'picPhotoStart
        '
        Me.picPhotoStart.BackColor = System.Drawing.Color.Black
        Me.picPhotoStart.Location = New System.Drawing.Point(72, 35)
        Me.picPhotoStart.Name = "picPhotoStart"
        Me.picPhotoStart.Size = New System.Drawing.Size(122, 80)
        Me.picPhotoStart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPhotoStart.TabIndex = 0
        Me.picPhotoStart.TabStop = False
        '
        'pnlPhotoFinish
        '
        Me.pnlPhotoFinish.BackColor = System.Drawing.Color.Black
        Me.pnlPhotoFinish.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlPhotoFinish.Controls.Add(Me.picPhotoFinish)
        Me.pnlPhotoFinish.Location = New System.Drawing.Point(414, 5)
        Me.pnlPhotoFinish.Name = "pnlPhotoFinish"
        Me.pnlPhotoFinish.Size = New System.Drawing.Size(360, 220)
        Me.pnlPhotoFinish.TabIndex = 4
        '
        'picPhotoFinish
        '
        Me.picPhotoFinish.BackColor = System.Drawing.Color.Black
        Me.picPhotoFinish.Location = New System.Drawing.Point(82, 35)
        Me.picPhotoFinish.Name = "picPhotoFinish"
        Me.picPhotoFinish.Size = New System.Drawing.Size(149, 73)
        Me.picPhotoFinish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPhotoFinish.TabIndex = 0
        Me.picPhotoFinish.TabStop = False
        '
        'RestoreMinButton1
        '
        Me.RestoreMinButton1.Location = New System.Drawing.Point(4, 233)
        Me.RestoreMinButton1.Name = "RestoreMinButton1"
        Me.RestoreMinButton1.Size = New System.Drawing.Size(108, 24)
        Me.RestoreMinButton1.TabIndex = 6
        Me.RestoreMinButton1.Text = "Show whole picture"
        Me.RestoreMinButton1.UseVisualStyleBackColor = True
        '
        'RestoreMinButton2
        '
        Me.RestoreMinButton2.Location = New System.Drawing.Point(573, 233)
        Me.RestoreMinButton2.Name = "RestoreMinButton2"
        Me.RestoreMinButton2.Size = New System.Drawing.Size(108, 24)
        Me.RestoreMinButton2.TabIndex = 7
        Me.RestoreMinButton2.Text = "Show whole picture"
        Me.RestoreMinButton2.UseVisualStyleBackColor = True
        '
        'PlayFromStartButton
        '
        Me.PlayFromStartButton.Location = New System.Drawing.Point(808, 38)
        Me.PlayFromStartButton.Name = "PlayFromStartButton"
        Me.PlayFromStartButton.Size = New System.Drawing.Size(147, 43)
        Me.PlayFromStartButton.TabIndex = 8
        Me.PlayFromStartButton.Text = "Start slide show from the beginning"
        Me.PlayFromStartButton.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(202, 3)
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
        Me.NumericUpDown1.Location = New System.Drawing.Point(74, 17)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown1.TabIndex = 10
        Me.NumericUpDown1.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(71, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Interval 2"
        '
        'RestoreMaxButton1
        '
        Me.RestoreMaxButton1.Location = New System.Drawing.Point(118, 233)
        Me.RestoreMaxButton1.Name = "RestoreMaxButton1"
        Me.RestoreMaxButton1.Size = New System.Drawing.Size(88, 24)
        Me.RestoreMaxButton1.TabIndex = 12
        Me.RestoreMaxButton1.Text = "Fill the screen"
        Me.RestoreMaxButton1.UseVisualStyleBackColor = True
        '
        'RestoreMaxButton2
        '
        Me.RestoreMaxButton2.Location = New System.Drawing.Point(686, 233)
        Me.RestoreMaxButton2.Name = "RestoreMaxButton2"
        Me.RestoreMaxButton2.Size = New System.Drawing.Size(88, 24)
        Me.RestoreMaxButton2.TabIndex = 13
        Me.RestoreMaxButton2.Text = "Fill the screen"
        Me.RestoreMaxButton2.UseVisualStyleBackColor = True
        '
        'PlayFromSlideButton
        '
        Me.PlayFromSlideButton.Location = New System.Drawing.Point(808, 95)
        Me.PlayFromSlideButton.Name = "PlayFromSlideButton"
        Me.PlayFromSlideButton.Size = New System.Drawing.Size(147, 39)
        Me.PlayFromSlideButton.TabIndex = 8
        Me.PlayFromSlideButton.Text = "Start slide show from this slide"
        Me.PlayFromSlideButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 351)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(967, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Drag images, folders or slideshows onto the panel below. Select a slide to edit u" & _
            "sing the LEFT mouse button. Drag slides around using the RIGHT mouse button. Ena" & _
            "ble/disable slides using the SHIFT key."
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(796, 140)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.Size = New System.Drawing.Size(171, 175)
        Me.RichTextBox1.TabIndex = 15
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.pnlPhotoStart)
        Me.Panel1.Controls.Add(Me.RestoreMaxButton2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.RestoreMaxButton1)
        Me.Panel1.Controls.Add(Me.RestoreMinButton2)
        Me.Panel1.Controls.Add(Me.RestoreMinButton1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.pnlPhotoFinish)
        Me.Panel1.Location = New System.Drawing.Point(6, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 264)
        Me.Panel1.TabIndex = 16
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(372, 154)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(35, 40)
        Me.Button5.TabIndex = 18
        Me.Button5.Text = "="
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Location = New System.Drawing.Point(221, 239)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(335, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(374, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 30)
        Me.Label1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.CheckBox2)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.NumericUpDown3)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.NumericUpDown2)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.NumericUpDown1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(12, 303)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(643, 45)
        Me.Panel2.TabIndex = 15
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(481, 14)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 15
        Me.Button4.Text = "Edit source"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(397, 14)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "Edit Caption"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(565, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Test"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(313, 14)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Reset"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(202, 25)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(56, 17)
        Me.CheckBox2.TabIndex = 9
        Me.CheckBox2.Text = "Pause"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.DecimalPlaces = 1
        Me.NumericUpDown3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NumericUpDown3.Location = New System.Drawing.Point(133, 17)
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown3.TabIndex = 10
        Me.NumericUpDown3.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(130, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Interval 3"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.DecimalPlaces = 1
        Me.NumericUpDown2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NumericUpDown2.Location = New System.Drawing.Point(16, 17)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown2.TabIndex = 10
        Me.NumericUpDown2.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Interval 1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(671, 322)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Total time"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(796, 321)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(96, 17)
        Me.CheckBox3.TabIndex = 17
        Me.CheckBox3.Text = "Show captions"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImageLocation = ""
        Me.PictureBox1.Location = New System.Drawing.Point(920, 320)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 24)
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = False
        '
        'MainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 527)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label5)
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
        Me.Text = "Magic Lantern"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnlPhotoStart.ResumeLayout(False)
        CType(Me.picPhotoStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPhotoFinish.ResumeLayout(False)
        CType(Me.picPhotoFinish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents X800ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents SortByNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetAllSlidesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Slide
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If disposing AndAlso bmBitMap IsNot Nothing Then bmBitMap.Dispose()           ' lets go of the picture file
            If disposing AndAlso picSlide.Image IsNot Nothing Then picSlide.Image.Dispose()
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.picSlide = New System.Windows.Forms.PictureBox
        Me.lblFilename = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.picSlide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.picSlide)
        Me.Panel1.Controls.Add(Me.lblFilename)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(120, 120)
        Me.Panel1.TabIndex = 0
        '
        'picSlide
        '
        Me.picSlide.BackColor = System.Drawing.Color.White
        Me.picSlide.Location = New System.Drawing.Point(11, 8)
        Me.picSlide.Name = "picSlide"
        Me.picSlide.Size = New System.Drawing.Size(94, 94)
        Me.picSlide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSlide.TabIndex = 1
        Me.picSlide.TabStop = False
        '
        'lblFilename
        '
        Me.lblFilename.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFilename.Location = New System.Drawing.Point(0, 103)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(116, 13)
        Me.lblFilename.TabIndex = 0
        Me.lblFilename.Text = "Label1"
        Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Slide
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Slide"
        Me.Size = New System.Drawing.Size(120, 120)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picSlide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents picSlide As System.Windows.Forms.PictureBox
    Friend WithEvents lblFilename As System.Windows.Forms.Label

End Class

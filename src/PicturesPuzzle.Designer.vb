Partial Class PicturesPuzzle
    Inherits Form

    Private components As System.ComponentModel.IContainer

    '
    'Form components
    '
    Friend WithEvents picImage As PictureBox
    Friend WithEvents btnImageLoad As Button
    Friend WithEvents picFrame As PictureBox


    Private Sub InitializeComponent()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.btnImageLoad = New System.Windows.Forms.Button()
        Me.picFrame = New System.Windows.Forms.PictureBox()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picImage
        '
        Me.picImage.BackColor = System.Drawing.Color.Black
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picImage.Location = New System.Drawing.Point(460, 180)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(100, 50)
        Me.picImage.TabIndex = 1
        Me.picImage.TabStop = False
        '
        'btnImageLoad
        '
        Me.btnImageLoad.Location = New System.Drawing.Point(420, 410)
        Me.btnImageLoad.Name = "btnImageLoad"
        Me.btnImageLoad.Size = New System.Drawing.Size(75, 23)
        Me.btnImageLoad.TabIndex = 2
        Me.btnImageLoad.Text = "Load Image"
        Me.btnImageLoad.UseVisualStyleBackColor = True
        '
        'picFrame
        '
        Me.picFrame.BackColor = System.Drawing.Color.Black
        Me.picFrame.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picFrame.Location = New System.Drawing.Point(264, 22)
        Me.picFrame.Name = "picFrame"
        Me.picFrame.Size = New System.Drawing.Size(100, 50)
        Me.picFrame.TabIndex = 3
        Me.picFrame.TabStop = False
        '
        'PicturesPuzzle
        '
        Me.BackColor = System.Drawing.Color.CadetBlue
        Me.ClientSize = New System.Drawing.Size(663, 445)
        Me.Controls.Add(Me.picFrame)
        Me.Controls.Add(Me.btnImageLoad)
        Me.Controls.Add(Me.picImage)
        Me.Name = "PicturesPuzzle"
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFrame, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

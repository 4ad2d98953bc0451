<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bg
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bg))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblHide = New System.Windows.Forms.Label()
        Me.lblExtract = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Visible = False
        '
        'lblHide
        '
        Me.lblHide.BackColor = System.Drawing.Color.Transparent
        Me.lblHide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHide.ForeColor = System.Drawing.Color.White
        Me.lblHide.Location = New System.Drawing.Point(9, 4)
        Me.lblHide.Name = "lblHide"
        Me.lblHide.Size = New System.Drawing.Size(60, 18)
        Me.lblHide.Text = "Hide"
        '
        'lblExtract
        '
        Me.lblExtract.BackColor = System.Drawing.Color.Transparent
        Me.lblExtract.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExtract.ForeColor = System.Drawing.Color.White
        Me.lblExtract.Location = New System.Drawing.Point(75, 4)
        Me.lblExtract.Name = "lblExtract"
        Me.lblExtract.Size = New System.Drawing.Size(60, 18)
        Me.lblExtract.Text = "Extract"
        '
        'bg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(605, 335)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lblHide)
        Me.Controls.Add(Me.lblExtract)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "bg"
        Me.Opacity = 0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Veil"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblHide As System.Windows.Forms.Label
    Friend WithEvents lblExtract As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Veil
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Veil))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBrowse1 = New System.Windows.Forms.Button()
        Me.btnBrowse2 = New System.Windows.Forms.Button()
        Me.txtHFile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnHFile = New System.Windows.Forms.Button()
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.lstFile = New System.Windows.Forms.ListBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.cbH = New System.Windows.Forms.CheckBox()
        Me.pbMinimize = New System.Windows.Forms.PictureBox()
        Me.pbClose = New System.Windows.Forms.PictureBox()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.pHide = New System.Windows.Forms.Panel()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.cbHF = New System.Windows.Forms.CheckBox()
        Me.btnHFolder = New System.Windows.Forms.Button()
        Me.btnBrowse6 = New System.Windows.Forms.Button()
        Me.txtHFolder = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnBrowse5 = New System.Windows.Forms.Button()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pExtract = New System.Windows.Forms.Panel()
        Me.lstEFile = New System.Windows.Forms.ListBox()
        Me.cbE = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtExtract = New System.Windows.Forms.TextBox()
        Me.btnExtract = New System.Windows.Forms.Button()
        Me.btnBrowse3 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnBrowse4 = New System.Windows.Forms.Button()
        Me.txtTExtract = New System.Windows.Forms.TextBox()
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pbMinimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pHide.SuspendLayout()
        Me.pExtract.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select a file to hide:"
        '
        'btnBrowse1
        '
        Me.btnBrowse1.Location = New System.Drawing.Point(509, 30)
        Me.btnBrowse1.Name = "btnBrowse1"
        Me.btnBrowse1.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse1.TabIndex = 2
        Me.btnBrowse1.Text = "Browse..."
        Me.btnBrowse1.UseVisualStyleBackColor = True
        '
        'btnBrowse2
        '
        Me.btnBrowse2.Location = New System.Drawing.Point(509, 111)
        Me.btnBrowse2.Name = "btnBrowse2"
        Me.btnBrowse2.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse2.TabIndex = 5
        Me.btnBrowse2.Text = "Browse..."
        Me.btnBrowse2.UseVisualStyleBackColor = True
        '
        'txtHFile
        '
        Me.txtHFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtHFile.Location = New System.Drawing.Point(3, 113)
        Me.txtHFile.Name = "txtHFile"
        Me.txtHFile.ReadOnly = True
        Me.txtHFile.Size = New System.Drawing.Size(500, 20)
        Me.txtHFile.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Hide in:"
        '
        'btnHFile
        '
        Me.btnHFile.Location = New System.Drawing.Point(428, 139)
        Me.btnHFile.Name = "btnHFile"
        Me.btnHFile.Size = New System.Drawing.Size(75, 23)
        Me.btnHFile.TabIndex = 6
        Me.btnHFile.Text = "Hide IT"
        Me.btnHFile.UseVisualStyleBackColor = True
        '
        'FileDialog
        '
        Me.FileDialog.FileName = "OpenFileDialog1"
        Me.FileDialog.Filter = "All Files [*.*]|*.*"
        '
        'lstFile
        '
        Me.lstFile.FormattingEnabled = True
        Me.lstFile.HorizontalScrollbar = True
        Me.lstFile.IntegralHeight = False
        Me.lstFile.Location = New System.Drawing.Point(3, 19)
        Me.lstFile.Name = "lstFile"
        Me.lstFile.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFile.Size = New System.Drawing.Size(500, 75)
        Me.lstFile.TabIndex = 7
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'Timer2
        '
        Me.Timer2.Interval = 1
        '
        'cbH
        '
        Me.cbH.AutoSize = True
        Me.cbH.BackColor = System.Drawing.Color.Transparent
        Me.cbH.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbH.Checked = True
        Me.cbH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbH.ForeColor = System.Drawing.Color.White
        Me.cbH.Location = New System.Drawing.Point(304, 143)
        Me.cbH.Name = "cbH"
        Me.cbH.Size = New System.Drawing.Size(118, 17)
        Me.cbH.TabIndex = 17
        Me.cbH.Text = "Delete Hidden Files"
        Me.cbH.UseVisualStyleBackColor = False
        '
        'pbMinimize
        '
        Me.pbMinimize.BackColor = System.Drawing.Color.Transparent
        Me.pbMinimize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbMinimize.Location = New System.Drawing.Point(556, 2)
        Me.pbMinimize.Name = "pbMinimize"
        Me.pbMinimize.Size = New System.Drawing.Size(20, 20)
        Me.pbMinimize.TabIndex = 18
        Me.pbMinimize.TabStop = False
        '
        'pbClose
        '
        Me.pbClose.BackColor = System.Drawing.Color.Transparent
        Me.pbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbClose.Location = New System.Drawing.Point(582, 2)
        Me.pbClose.Name = "pbClose"
        Me.pbClose.Size = New System.Drawing.Size(20, 20)
        Me.pbClose.TabIndex = 19
        Me.pbClose.TabStop = False
        '
        'Timer3
        '
        Me.Timer3.Interval = 1
        '
        'Timer4
        '
        Me.Timer4.Enabled = True
        Me.Timer4.Interval = 1
        '
        'pHide
        '
        Me.pHide.BackColor = System.Drawing.Color.Transparent
        Me.pHide.Controls.Add(Me.btnAdd)
        Me.pHide.Controls.Add(Me.cbHF)
        Me.pHide.Controls.Add(Me.Label1)
        Me.pHide.Controls.Add(Me.btnHFolder)
        Me.pHide.Controls.Add(Me.btnBrowse1)
        Me.pHide.Controls.Add(Me.btnBrowse6)
        Me.pHide.Controls.Add(Me.Label2)
        Me.pHide.Controls.Add(Me.txtHFolder)
        Me.pHide.Controls.Add(Me.txtHFile)
        Me.pHide.Controls.Add(Me.Label5)
        Me.pHide.Controls.Add(Me.btnBrowse2)
        Me.pHide.Controls.Add(Me.btnBrowse5)
        Me.pHide.Controls.Add(Me.btnHFile)
        Me.pHide.Controls.Add(Me.txtFolder)
        Me.pHide.Controls.Add(Me.lstFile)
        Me.pHide.Controls.Add(Me.Label6)
        Me.pHide.Controls.Add(Me.cbH)
        Me.pHide.Location = New System.Drawing.Point(9, 9)
        Me.pHide.Name = "pHide"
        Me.pHide.Size = New System.Drawing.Size(584, 269)
        Me.pHide.TabIndex = 20
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(509, 59)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 30
        Me.btnAdd.Text = "Add File..."
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'cbHF
        '
        Me.cbHF.AutoSize = True
        Me.cbHF.BackColor = System.Drawing.Color.Transparent
        Me.cbHF.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbHF.Checked = True
        Me.cbHF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbHF.ForeColor = System.Drawing.Color.White
        Me.cbHF.Location = New System.Drawing.Point(296, 250)
        Me.cbHF.Name = "cbHF"
        Me.cbHF.Size = New System.Drawing.Size(126, 17)
        Me.cbHF.TabIndex = 29
        Me.cbHF.Text = "Delete Hidden Folder"
        Me.cbHF.UseVisualStyleBackColor = False
        '
        'btnHFolder
        '
        Me.btnHFolder.Location = New System.Drawing.Point(428, 246)
        Me.btnHFolder.Name = "btnHFolder"
        Me.btnHFolder.Size = New System.Drawing.Size(75, 23)
        Me.btnHFolder.TabIndex = 28
        Me.btnHFolder.Text = "Hide IT"
        Me.btnHFolder.UseVisualStyleBackColor = True
        '
        'btnBrowse6
        '
        Me.btnBrowse6.Location = New System.Drawing.Point(509, 218)
        Me.btnBrowse6.Name = "btnBrowse6"
        Me.btnBrowse6.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse6.TabIndex = 27
        Me.btnBrowse6.Text = "Browse..."
        Me.btnBrowse6.UseVisualStyleBackColor = True
        '
        'txtHFolder
        '
        Me.txtHFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtHFolder.Location = New System.Drawing.Point(3, 220)
        Me.txtHFolder.Name = "txtHFolder"
        Me.txtHFolder.ReadOnly = True
        Me.txtHFolder.Size = New System.Drawing.Size(500, 20)
        Me.txtHFolder.TabIndex = 26
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(3, 204)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Hide in:"
        '
        'btnBrowse5
        '
        Me.btnBrowse5.Location = New System.Drawing.Point(509, 179)
        Me.btnBrowse5.Name = "btnBrowse5"
        Me.btnBrowse5.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse5.TabIndex = 24
        Me.btnBrowse5.Text = "Browse..."
        Me.btnBrowse5.UseVisualStyleBackColor = True
        '
        'txtFolder
        '
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolder.Location = New System.Drawing.Point(3, 181)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(500, 20)
        Me.txtFolder.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(3, 165)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Select a folder to hide:"
        '
        'pExtract
        '
        Me.pExtract.BackColor = System.Drawing.Color.Transparent
        Me.pExtract.Controls.Add(Me.lstEFile)
        Me.pExtract.Controls.Add(Me.cbE)
        Me.pExtract.Controls.Add(Me.Label3)
        Me.pExtract.Controls.Add(Me.txtExtract)
        Me.pExtract.Controls.Add(Me.btnExtract)
        Me.pExtract.Controls.Add(Me.btnBrowse3)
        Me.pExtract.Controls.Add(Me.Label4)
        Me.pExtract.Controls.Add(Me.btnBrowse4)
        Me.pExtract.Controls.Add(Me.txtTExtract)
        Me.pExtract.Location = New System.Drawing.Point(9, 9)
        Me.pExtract.Name = "pExtract"
        Me.pExtract.Size = New System.Drawing.Size(584, 269)
        Me.pExtract.TabIndex = 21
        '
        'lstEFile
        '
        Me.lstEFile.FormattingEnabled = True
        Me.lstEFile.Location = New System.Drawing.Point(6, 113)
        Me.lstEFile.Name = "lstEFile"
        Me.lstEFile.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstEFile.Size = New System.Drawing.Size(575, 147)
        Me.lstEFile.TabIndex = 25
        '
        'cbE
        '
        Me.cbE.AutoSize = True
        Me.cbE.BackColor = System.Drawing.Color.Transparent
        Me.cbE.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbE.Checked = True
        Me.cbE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbE.ForeColor = System.Drawing.Color.White
        Me.cbE.Location = New System.Drawing.Point(325, 88)
        Me.cbE.Name = "cbE"
        Me.cbE.Size = New System.Drawing.Size(97, 17)
        Me.cbE.TabIndex = 24
        Me.cbE.Text = "Extract All Files"
        Me.cbE.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Select a file to extract:"
        '
        'txtExtract
        '
        Me.txtExtract.BackColor = System.Drawing.SystemColors.Window
        Me.txtExtract.Location = New System.Drawing.Point(3, 19)
        Me.txtExtract.Name = "txtExtract"
        Me.txtExtract.ReadOnly = True
        Me.txtExtract.Size = New System.Drawing.Size(500, 20)
        Me.txtExtract.TabIndex = 18
        '
        'btnExtract
        '
        Me.btnExtract.Location = New System.Drawing.Point(428, 84)
        Me.btnExtract.Name = "btnExtract"
        Me.btnExtract.Size = New System.Drawing.Size(75, 23)
        Me.btnExtract.TabIndex = 23
        Me.btnExtract.Text = "Extract IT"
        Me.btnExtract.UseVisualStyleBackColor = True
        '
        'btnBrowse3
        '
        Me.btnBrowse3.Location = New System.Drawing.Point(509, 17)
        Me.btnBrowse3.Name = "btnBrowse3"
        Me.btnBrowse3.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse3.TabIndex = 19
        Me.btnBrowse3.Text = "Browse..."
        Me.btnBrowse3.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(3, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Extract To:"
        '
        'btnBrowse4
        '
        Me.btnBrowse4.Location = New System.Drawing.Point(509, 56)
        Me.btnBrowse4.Name = "btnBrowse4"
        Me.btnBrowse4.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse4.TabIndex = 22
        Me.btnBrowse4.Text = "Browse..."
        Me.btnBrowse4.UseVisualStyleBackColor = True
        '
        'txtTExtract
        '
        Me.txtTExtract.BackColor = System.Drawing.SystemColors.Window
        Me.txtTExtract.Location = New System.Drawing.Point(3, 58)
        Me.txtTExtract.Name = "txtTExtract"
        Me.txtTExtract.ReadOnly = True
        Me.txtTExtract.Size = New System.Drawing.Size(500, 20)
        Me.txtTExtract.TabIndex = 21
        '
        'Timer5
        '
        Me.Timer5.Interval = 1
        '
        'Veil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(605, 287)
        Me.Controls.Add(Me.pbClose)
        Me.Controls.Add(Me.pbMinimize)
        Me.Controls.Add(Me.pHide)
        Me.Controls.Add(Me.pExtract)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Veil"
        Me.Opacity = 0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Veil"
        CType(Me.pbMinimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pHide.ResumeLayout(False)
        Me.pHide.PerformLayout()
        Me.pExtract.ResumeLayout(False)
        Me.pExtract.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse1 As System.Windows.Forms.Button
    Friend WithEvents btnBrowse2 As System.Windows.Forms.Button
    Friend WithEvents txtHFile As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnHFile As System.Windows.Forms.Button
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lstFile As System.Windows.Forms.ListBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents cbH As System.Windows.Forms.CheckBox
    Friend WithEvents pbMinimize As System.Windows.Forms.PictureBox
    Friend WithEvents pbClose As System.Windows.Forms.PictureBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents pHide As System.Windows.Forms.Panel
    Friend WithEvents pExtract As System.Windows.Forms.Panel
    Friend WithEvents cbE As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtExtract As System.Windows.Forms.TextBox
    Friend WithEvents btnExtract As System.Windows.Forms.Button
    Friend WithEvents btnBrowse3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse4 As System.Windows.Forms.Button
    Friend WithEvents txtTExtract As System.Windows.Forms.TextBox
    Friend WithEvents cbHF As System.Windows.Forms.CheckBox
    Friend WithEvents btnHFolder As System.Windows.Forms.Button
    Friend WithEvents btnBrowse6 As System.Windows.Forms.Button
    Friend WithEvents txtHFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse5 As System.Windows.Forms.Button
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstEFile As System.Windows.Forms.ListBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Timer5 As System.Windows.Forms.Timer

End Class

Public Class Progress
    Private ePos As Integer
    Private folderHiLen As UInt64
    Public FilePath As String
    Public HostPath As String
    Public HiLen As UInt64
    Public Password As String = ""
    Public FolderHostPath As String
    Public FolderFilePath As String
    Public FolderPath As String
    Public DeleteFolderAfter As Boolean = True
    Public blDone As Boolean = True
    Public ExtractHostPath As String
    Public ExtractPath As String
    Public eLen As UInt64
    Public getname As String
    Public blEdone As Boolean = True
    Public blClose As Boolean = False
    Public ExtractFinished As Boolean = False
    Public fBytes() As Byte
    Public fText As String
    Public blAll As Boolean = False
    Public lstIndex As New ListBox
    Public lstELength As New ListBox
    Public blInFront As Boolean = True
    Private Function round(ByVal lblText As String) As String
        If lblText.IndexOf(".") > -1 Then
            If lblText.Substring(0, 2) = "99" Then
                lblText = "100"
            Else
                lblText = lblText.Substring(0, lblText.IndexOf("."))
            End If
        End If
        If lblText > 100 Then
            lblText = "100"
        End If
        Return lblText
    End Function
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If blInFront = False Then
                Me.BringToFront()
                blInFront = True
            End If
            Dim p As Integer = CInt((My.Computer.FileSystem.GetFileInfo(HostPath).Length - HiLen) / 100000)
            FilePercentLabel.Text = (p * 100) / ((My.Computer.FileSystem.GetFileInfo(FilePath).Length) / 100000)
            FilePercentLabel.Text = round(FilePercentLabel.Text)
            ProgressBar2.Value += p - ProgressBar1.Value
            ProgressBar1.Value = p
            OverallPercentLabel.Text = (ProgressBar2.Value * 100) / ProgressBar2.Maximum
            OverallPercentLabel.Text = round(OverallPercentLabel.Text)
        Catch ex As Exception
            ProgressBar1.Value = 0
        End Try
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            If blInFront = False Then
                Me.BringToFront()
                blInFront = True
            End If
            FilePercentLabel.Text = (ePos * 100) / eLen
            FilePercentLabel.Text = round(FilePercentLabel.Text)
            ProgressBar2.Value += FilePercentLabel.Text - ProgressBar1.Value
            ProgressBar1.Value = FilePercentLabel.Text
            OverallPercentLabel.Text = (ProgressBar2.Value * 100) / ProgressBar2.Maximum
            OverallPercentLabel.Text = round(OverallPercentLabel.Text)
        Catch ex As Exception
            ProgressBar1.Value = 0
            ProgressBar2.Value = 0
        End Try
    End Sub
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Try
            Dim p As Integer = CInt((My.Computer.FileSystem.GetFileInfo(FolderHostPath).Length - folderHiLen) / 100000)
            FilePercentLabel.Text = (p * 100) / ((My.Computer.FileSystem.GetFileInfo(FolderFilePath).Length) / 100000)
            FilePercentLabel.Text = round(FilePercentLabel.Text)

            ProgressBar2.Value += p - ProgressBar1.Value
            ProgressBar1.Value = p
            OverallPercentLabel.Text = (ProgressBar2.Value * 100) / ProgressBar2.Maximum
            OverallPercentLabel.Text = round(OverallPercentLabel.Text)
        Catch ex As Exception
            ProgressBar1.Value = 0
            ProgressBar2.Value = 0
        End Try
    End Sub
    Private Sub HideWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles HideWorker.DoWork
        blDone = False
        Dim pw As String = Password
        If Password = "" Then
            pD.ShowDialog()
            pD.TextBox1.Focus()
            If pD.DialogResult = Windows.Forms.DialogResult.OK Then
                If MessageBox.Show("Do you want to hide all files with this password?", "Password", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    Password = pD.TextBox1.Text
                Else
                    Password = ""
                End If
                pw = pD.TextBox1.Text
                'hide
                FileEnc.Eod(FilePath, FilePath & ".veil", FileEnc.CreateKey(pD.TextBox1.Text), FileEnc.CreateIV(pD.TextBox1.Text), FileEnc.CryptoAction.ActionEncrypt)
                FilePath = FilePath & ".veil"
                pD.allclear()
                blInFront = False
            Else
                Exit Sub
            End If
        Else
            pD.DialogResult = Windows.Forms.DialogResult.OK
            pD.Close()
            FileEnc.Eod(FilePath, FilePath & ".veil", FileEnc.CreateKey(Password), FileEnc.CreateIV(Password), FileEnc.CryptoAction.ActionEncrypt)
            FilePath = FilePath & ".veil"
        End If
        Dim fs As New FileStream(FilePath, FileMode.Open)
        Dim br As BinaryReader = New BinaryReader(fs)
        Dim fBytes() As Byte = br.ReadBytes(CInt(fs.Length))

        Dim hs As New FileStream(HostPath, FileMode.Open)
        Dim hbr As BinaryReader = New BinaryReader(hs)
        Dim hBytes() As Byte = hbr.ReadBytes(CInt(hs.Length))

        Dim s As String = CarrierText(hBytes)
        If s.LastIndexOf("!@#$|+_-=\" & CarrierText(System.Text.Encoding.Default.GetBytes(FilePath.Remove(0, FilePath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)))) > -1 And s.LastIndexOf("%^&*_+|-=\" & CarrierText(System.Text.Encoding.Default.GetBytes(FilePath.Remove(0, FilePath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)))) > -1 Then
            'file is existed, show error message and decrypt
            hs.Close()
            fs.Close()
            FileEnc.Eod(FilePath, FilePath.Remove(FilePath.LastIndexOf("."), 5), FileEnc.CreateKey(pw), FileEnc.CreateIV(pw), FileEnc.CryptoAction.ActionDecrypt)
            FilePath = FilePath.Remove(FilePath.LastIndexOf("."), 5)
            MessageBox.Show(FilePath & " is already existed in " & HostPath, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        hs.Position = hs.Length
        Dim byTitle() As Byte = System.Text.Encoding.Default.GetBytes("!@#$|+_-=\" & FilePath.Remove(0, FilePath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1))
        hs.Write(byTitle, 0, byTitle.Length)
        hs.Position = hs.Length
        Dim c As UInt64 = 0
        For i As UInt64 = 0 To fBytes.Length / 10000
            If (c + 10000) > fBytes.Length Then
                hs.Write(fBytes, c, CInt(fBytes.Length - c))
                c = c + (fBytes.Length - c)
                Exit For
            Else
                hs.Write(fBytes, c, 10000)
                c = c + 10000
            End If
        Next
        Dim by As Byte() = System.Text.Encoding.Default.GetBytes("%^&*_+|-=\")
        hs.Write(by, 0, by.Length)
        Dim byEnd As Byte() = System.Text.Encoding.Default.GetBytes(FilePath.Remove(0, FilePath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & "@$^*+_|\-=")
        hs.Write(byEnd, 0, byEnd.Length)
        hs.Close()
        fs.Close()
        Veil.WriteRegH()
        FileEnc.Eod(FilePath, FilePath.Remove(FilePath.LastIndexOf("."), 5), FileEnc.CreateKey(pw), FileEnc.CreateIV(pw), FileEnc.CryptoAction.ActionDecrypt)
    End Sub
    Private Sub FolderHideWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles FolderHideWorker.DoWork
        pD.ShowDialog()
        pD.TextBox1.Focus()
        If pD.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim pw As String = pD.TextBox1.Text
            pD.allclear()
            Dim di As New IO.DirectoryInfo(FolderPath)
            Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(FolderPath)
            Dim hs As New FileStream(FolderHostPath, FileMode.Open)
            hs.Position = hs.Length
            Dim byFolderTitle As Byte() = System.Text.Encoding.Default.GetBytes(")+^(&*$#!@" & FolderPath.Remove(0, FolderPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1))
            hs.Write(byFolderTitle, 0, byFolderTitle.Length)
            hs.Position = hs.Length
            For Each fName As String In files

                If Veil.ReadRegH = 0 Then
                    hs.Close()
                    MessageBox.Show("No more hidding left!")
                    Exit Sub
                End If

                FolderFilePath = fName
                'hide
                FileEnc.Eod(FolderFilePath, FolderFilePath & ".veil", FileEnc.CreateKey(pw), FileEnc.CreateIV(pw), FileEnc.CryptoAction.ActionEncrypt)
                FolderFilePath = FolderFilePath & ".veil"
                folderHiLen = My.Computer.FileSystem.GetFileInfo(FolderHostPath).Length

                Dim fs As New FileStream(FolderFilePath, FileMode.Open)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim fBytes() As Byte = br.ReadBytes(CInt(fs.Length))
                Dim byTitle As Byte() = System.Text.Encoding.Default.GetBytes("!@#$|+_-=1" & FolderFilePath.Remove(0, FolderFilePath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1))
                hs.Write(byTitle, 0, byTitle.Length)
                hs.Position = hs.Length
                Dim c As UInt64 = 0
                For i As UInt64 = 0 To fBytes.Length / 10000
                    If (c + 10000) > fBytes.Length Then
                        hs.Write(fBytes, c, CInt(fBytes.Length - c))
                        c = c + (fBytes.Length - c)
                        Exit For
                    Else
                        hs.Write(fBytes, c, 10000)
                        c = c + 10000
                    End If
                Next
                Dim by As Byte() = System.Text.Encoding.Default.GetBytes("%^&*_+|-=2")
                hs.Write(by, 0, by.Length)
                Dim byEnd As Byte() = System.Text.Encoding.Default.GetBytes(FolderFilePath.Remove(0, FolderFilePath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & "@$^*+_|\-3")
                hs.Write(byEnd, 0, byEnd.Length)

                fs.Close()
                Veil.WriteRegH()
                FileEnc.Eod(FolderFilePath, FolderFilePath.Remove(FolderFilePath.LastIndexOf("."), 5), FileEnc.CreateKey(pw), FileEnc.CreateIV(pw), FileEnc.CryptoAction.ActionDecrypt)
            Next
            Dim byFolderMid As Byte() = System.Text.Encoding.Default.GetBytes("+$@#^&*$(%")
            hs.Write(byFolderMid, 0, byFolderMid.Length)
            Dim byFolderEnd As Byte() = System.Text.Encoding.Default.GetBytes(FolderPath.Remove(0, FolderPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & "$%@^&*!)(^")
            hs.Write(byFolderEnd, 0, byFolderEnd.Length)

            hs.Close()
            If DeleteFolderAfter Then
                di.Delete(True)
            End If
        End If
    End Sub
    Private Sub HideWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles HideWorker.RunWorkerCompleted
        ' Enabled again before anything closes it: Mono does not close a disabled form.
        Enabled = True
        blDone = True
    End Sub
    Private Function IsInsideFolder(ByVal folder As String, ByVal target As String) As Boolean
        Dim basePath As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(target)
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' The carrier's bytes as text, one character a byte, so that text taken from it gives the same
    ''' bytes back whatever the default code page. Names are written with Encoding.Default.
    ''' </summary>
    Private Function CarrierText(ByVal byteArray As Byte()) As String
        Return System.Text.Encoding.GetEncoding(28591).GetString(byteArray)
    End Function
    Private Sub ExtractWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles ExtractWorker.DoWork
        blEdone = False
        If Not fText.Substring(0, 10) = "!@#$|+_-=\" And fText.IndexOf(")+^(&*$#!@") > -1 Then
            Dim b As Boolean = My.Computer.FileSystem.DirectoryExists(ExtractPath)
            Dim di As New IO.DirectoryInfo(ExtractPath)
            If b Then
                If MessageBox.Show(ExtractPath & " is already existed, do you want to replace it?", "Replace", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    di.Delete(True)
                Else
                    Exit Sub
                End If
            End If
            di.Create()
            pD.ShowDialog()
            pD.TextBox1.Focus()
            blInFront = False
            If pD.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim pw As String = pD.TextBox1.Text
                pD.allclear()
                blInFront = False
                Dim s As String = CarrierText(fBytes)
                Do
                    If Veil.ReadRegE = 0 Then
                        Me.Close()
                        MessageBox.Show("No more extraction left!")
                        Exit Sub
                    End If
                    getname = s.Substring((s.LastIndexOf("%^&*_+|-=2") + 10), (s.LastIndexOf("@$^*+_|\-3") - s.LastIndexOf("%^&*_+|-=2") - 10))
                    Dim sx As String = s.Substring(0, s.LastIndexOf(getname))
                    Dim s1 As String = sx.Substring((sx.LastIndexOf("!@#$|+_-=1" & getname) + 10 + getname.Length), (sx.LastIndexOf("%^&*_+|-=2") - sx.LastIndexOf("!@#$|+_-=1" & getname) - 10 - getname.Length))
                    Dim s1Bytes() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(s1)
                    eLen = s1Bytes.Length / 10000
                    Dim uR As String = ExtractPath & IO.Path.DirectorySeparatorChar & System.Text.Encoding.Default.GetString(System.Text.Encoding.GetEncoding(28591).GetBytes(getname))
                    If Not IsInsideFolder(ExtractPath, uR) Then
                        di.Delete(True)
                        Exit Sub
                    End If
                    Dim fs As New FileStream(uR, FileMode.OpenOrCreate)
                    Try
                        fs.Position = fs.Length
                        Dim c As UInt64 = 0
                        For i As UInt64 = 0 To s1Bytes.Length / 10000
                            If (c + 10000) > s1Bytes.Length Then
                                fs.Write(s1Bytes, c, CInt(s1Bytes.Length - c))
                                c = c + (s1Bytes.Length - c)
                            Else
                                fs.Write(s1Bytes, c, 10000)
                                c = c + 10000
                            End If
                            ePos = i
                        Next
                    Finally
                        fs.Close()
                    End Try
                    FileEnc.Eod(uR, uR.Remove(uR.LastIndexOf("."), 5), FileEnc.CreateKey(pw), FileEnc.CreateIV(pw), FileEnc.CryptoAction.ActionDecrypt)
                    If FileEnc.blFail Then
                        di.Delete(True)
                        Exit Sub
                    End If
                    Veil.WriteRegE()
                    s = s.Remove(s.LastIndexOf("!@#$|+_-=1" & getname), (s.Length - s.LastIndexOf("!@#$|+_-=1" & getname)))
                Loop Until s.IndexOf("!@#$|+_-=1") < 0
                Dim hs As New FileStream(ExtractHostPath, FileMode.Open)
                Dim hbr As BinaryReader = New BinaryReader(hs)
                Dim hBytes() As Byte = hbr.ReadBytes(CInt(hs.Length))
                Dim rs As String = CarrierText(hBytes)
                lstIndex.Items.Add(rs.LastIndexOf(fText))
                lstELength.Items.Add(rs.LastIndexOf(fText) + fText.Length)
                hs.Close()
            Else
                Exit Sub
            End If
        Else
            ExtractPath += ".veil"
            pD.ShowDialog()
            pD.TextBox1.Focus()
            blInFront = False
            If pD.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim pw As String = pD.TextBox1.Text
                pD.allclear()
                blInFront = False
                eLen = fBytes.Length / 10000
                Dim uR As String = ExtractPath.Remove(ExtractPath.LastIndexOf("."), 5)
                Dim bpath As Boolean = My.Computer.FileSystem.FileExists(uR)
                Dim fs As New FileStream(ExtractPath, FileMode.OpenOrCreate)
                If bpath Then
                    If MessageBox.Show(uR & " is already existed, do you want to replace it?", "Replace", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                        fs.SetLength(0)
                    Else
                        fs.Close()
                        File.Delete(ExtractPath)
                        Exit Sub
                    End If
                End If
                Try
                    fs.Position = fs.Length
                    Dim c As UInt64 = 0
                    For i As UInt64 = 0 To fBytes.Length / 10000
                        If (c + 10000) > fBytes.Length Then
                            fs.Write(fBytes, c, CInt(fBytes.Length - c))
                            c = c + (fBytes.Length - c)
                        Else
                            fs.Write(fBytes, c, 10000)
                            c = c + 10000
                        End If
                        ePos = i
                    Next
                Finally
                    fs.Close()
                End Try
                FileEnc.Eod(ExtractPath, ExtractPath.Remove(ExtractPath.LastIndexOf("."), 5), FileEnc.CreateKey(pw), FileEnc.CreateIV(pw), FileEnc.CryptoAction.ActionDecrypt)
                If FileEnc.blFail Then
                    Dim wx As New IO.FileInfo(ExtractPath)
                    wx.Delete()
                    Exit Sub
                End If
                Dim hs As New FileStream(ExtractHostPath, FileMode.Open)
                Dim hbr As BinaryReader = New BinaryReader(hs)
                Dim hBytes() As Byte = hbr.ReadBytes(CInt(hs.Length))
                Dim rs As String = CarrierText(hBytes)
                lstIndex.Items.Add(rs.LastIndexOf(fText))
                lstELength.Items.Add(rs.LastIndexOf(fText) + fText.Length)
                hs.Close()
                'Write reg
                Veil.WriteRegE()
            Else
                Exit Sub
            End If
        End If
    End Sub
    Private Sub ExtractWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles ExtractWorker.RunWorkerCompleted
        Enabled = True
        blEdone = True
        ExtractFinished = True
    End Sub
    Private Sub FolderHideWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles FolderHideWorker.RunWorkerCompleted
        Enabled = True
        Veil.Enabled = True
        bg.Enabled = True
        Veil.BringToFront()
        Me.Close()
        MessageBox.Show("Successful hide folder.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
End Class

Public Class Veil
    Dim intlst As Integer
    Dim blOne As Boolean = False
    Dim blFoldersOnly As Boolean = True
    Dim intElst As Integer
    Dim lstF As New ListBox

    Public blShow As Boolean = False
    Public IsExtractPending As Boolean = False
    Public IsAllExtractPending As Boolean = False

    Public intflst As Integer

    Public lstBytes As New ListBox
    Public lstText As New ListBox

    Private blRestoreStart As Boolean = True
    Private blMinimizing As Boolean = False
    Private blStart As Boolean = True

    Private Sub btnHFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHFile.Click

        Me.Enabled = False
        bg.Enabled = False

        FileEnc.blFail = False

        txtExtract.Clear()
        txtTExtract.Clear()
        lstEFile.Items.Clear()


        Progress.Show()
        Progress.HostPath = txtHFile.Text
        Progress.ProgressBar2.Maximum = 0

        intlst = 0

        Dim blFound As Boolean
        Dim lstErrorF As New ListBox
        Dim blExist As Boolean
        Dim i As Integer

        For Each strF As String In lstFile.Items

            blFound = My.Computer.FileSystem.FileExists(strF)

            If blFound = False Then
                ' IndexOf returns the first match, so a path listed twice records the same index
                ' twice.
                lstErrorF.Items.Add(lstFile.Items.IndexOf(strF))
                MessageBox.Show(strF & " is not existed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf strF = txtHFile.Text Then
                lstErrorF.Items.Add(lstFile.Items.IndexOf(strF))
                MessageBox.Show("A file cannot hide in it self!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Each addition is rounded on its own. Example: two 60000-byte files give 0 + 0.6
                ' = 1, then 1 + 0.6 = 2.
                Progress.ProgressBar2.Maximum += (My.Computer.FileSystem.GetFileInfo(strF).Length / 100000)

            End If
        Next

        ' Indices are removed from highest to lowest so that each removal does not shift the
        ' indices still waiting to be removed.
        For i = lstErrorF.Items.Count - 1 To 0 Step -1
            lstFile.Items.RemoveAt(CInt(lstErrorF.Items(i)))

        Next

        blExist = False

        If lstFile.Items.Count = 0 Then
            MessageBox.Show("Please select a file to hide!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnBrowse1.Focus()
            Progress.Close()

            Me.Enabled = True
            bg.Enabled = True
            Me.BringToFront()

            blExist = True
        End If


        If txtHFile.Text.Length = 0 Then
            MessageBox.Show("Please select a file to carry hidden files!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnBrowse2.Focus()
            Progress.Close()

            Me.Enabled = True
            bg.Enabled = True
            Me.BringToFront()

            blExist = True
        End If

        If blExist = True Then
            Exit Sub
        End If

        Progress.Timer1.Enabled = True

        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Hides one file per tick. It waits until Progress reports the previous file done, then starts
    ''' the next one, with intlst as the index into lstFile. When intlst reaches the count, it
    ''' restores the form, deletes the originals if cbH is checked, and reports success.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If Progress.blDone = True Then
            ' A file that was not hidden (its password cancelled, or its name already in the
            ' carrier) is back under its own path in FilePath, and leaves the list, so that the
            ' completion branch deletes only hidden ones.
            If intlst > 0 AndAlso Progress.FilePath = lstFile.Items.Item(intlst - 1) Then
                lstFile.Items.RemoveAt(intlst - 1)
                intlst -= 1
            End If
            If intlst = lstFile.Items.Count Then

                Me.Enabled = True
                bg.Enabled = True
                Me.BringToFront()

                Progress.Close()

                intlst = 0
                Timer1.Enabled = False

                If cbH.Checked Then
                    For Each oldF As String In lstFile.Items
                        Dim InFo As New IO.FileInfo(oldF)
                        InFo.Delete()
                    Next
                End If
                MessageBox.Show("Successful hide all files.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Try
                    If ReadRegH() = 0 Then
                        ' The files not hidden leave the list, so that the completion branch, which
                        ' the next finished tick takes, deletes only hidden ones.
                        Do While lstFile.Items.Count > intlst
                            lstFile.Items.RemoveAt(intlst)
                        Loop
                        intlst = lstFile.Items.Count
                        MessageBox.Show("No more hidding left!")
                        Exit Sub

                    End If

                    Dim strName As String = lstFile.Items.Item(intlst)
                    Progress.FilePath = strName

                    Progress.HiLen = My.Computer.FileSystem.GetFileInfo(txtHFile.Text).Length

                    ' The bar counts units of 100000 bytes, and the Double result is rounded to
                    ' even when it becomes an Integer. Example: 250000 bytes gives 2.5, which
                    ' becomes 2. A file under 50000 bytes gives 0.
                    Progress.ProgressBar1.Maximum = My.Computer.FileSystem.GetFileInfo(strName).Length / 100000

                    Progress.ProgressBar1.Value = 0
                    Progress.FilePercentLabel.Text = 0

                    ' Names over 78 characters are cut to 75 plus "...", so the label text after
                    ' the verb is never longer than 78.
                    If strName.Length > 78 Then
                        Progress.lblName.Text = "Hidding " & strName.Substring(0, 75) & "..."
                    Else
                        Progress.lblName.Text = "Hidding " & strName
                    End If

                    ' Busy from the start, so that no tick starts the next file before this one is read.
                    Progress.blDone = False
                    ' Disabled while its worker runs, as Me and bg are: under Mono a dialog shown by the
                    ' worker disables and enables every enabled form from the worker's thread, and so
                    ' repainted Progress there beside this thread's own repaints.
                    Progress.Enabled = False
                    Progress.HideWorker.RunWorkerAsync()
                    ' The index advances only after RunWorkerAsync returns. If that call throws,
                    ' the empty Catch leaves intlst unchanged and the same file is tried again on
                    ' the next tick.
                    intlst += 1

                Catch ex As Exception
                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Extracts one entry per tick after Progress reports the last one done. With blOne set,
    ''' intElst counts through SelectedIndices; otherwise it counts through all of lstEFile.Items.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        If Progress.blClose = True Then
            Timer2.Enabled = False
            Progress.Close()
            Exit Sub
        End If

        If Progress.blEdone = True Then

            If blOne = True Then
                If intElst > lstEFile.SelectedItems.Count - 1 Then

                    ' If Progress recorded indices, LoadName is handed them to remove and reload
                    ' the list, and it takes over from here. Otherwise the form is enabled again.
                    If Progress.lstIndex.Items.Count > 0 Then
                        If blShow = True Then
                            IsExtractPending = False
                            IsAllExtractPending = True
                        End If
                        LoadName.Show()
                        LoadName.Label1.Text = "Removing and Loading hidden files..."
                        LoadName.lstIndex.Items.AddRange(Progress.lstIndex.Items)
                        LoadName.lstELength.Items.AddRange(Progress.lstELength.Items)
                        LoadName.blMsg = False
                        LoadName.HI = txtExtract.Text
                        LoadName.bgr.RunWorkerAsync()
                    Else
                        Me.Enabled = True
                        bg.Enabled = True
                        Me.BringToFront()
                    End If

                    Progress.Close()
                    Timer2.Enabled = False
                    Exit Sub
                End If
                Try

                    If ReadRegE() = 0 Then

                        Me.Enabled = True
                        bg.Enabled = True
                        Me.BringToFront()

                        Progress.Close()
                        Timer2.Enabled = False
                        MessageBox.Show("No more extraction left!")
                        Exit Sub

                    End If

                    Dim strExtractF As String = lstEFile.Items.Item(lstEFile.SelectedIndices.Item(intElst)).ToString
                    ' blFoldersOnly is True only when no selected name contains a dot. In any other
                    ' case, names without a dot are set aside in lstF by their lstEFile index instead
                    ' of being extracted here.
                    If strExtractF.IndexOf(".") < 0 And blFoldersOnly = False Then
                        lstF.Items.Add(lstEFile.SelectedIndices.Item(intElst))
                        intElst += 1
                        blShow = True
                        Exit Sub
                    End If

                    ' An entry that would land outside the target folder is skipped, but it still
                    ' counts as processed.
                    If Not StaysInFolder(txtTExtract.Text, strExtractF) Then
                        intElst += 1
                        Exit Sub
                    End If

                    Progress.ProgressBar1.Value = 0
                    Progress.FilePercentLabel.Text = 0

                    ' lstBytes and lstText are indexed in parallel with lstEFile, so all three
                    ' must be read with the same index.
                    Progress.fBytes = lstBytes.Items.Item(lstEFile.SelectedIndices.Item(intElst))
                    Progress.fText = lstText.Items.Item(lstEFile.SelectedIndices.Item(intElst))

                    Progress.ExtractPath = txtTExtract.Text + strExtractF

                    If strExtractF.Length > 78 Then
                        Progress.lblName.Text = "Extracting " & strExtractF.Substring(0, 75) & "..."
                    Else
                        Progress.lblName.Text = "Extracting " & strExtractF

                    End If

                    Progress.ExtractHostPath = txtExtract.Text
                    Progress.ProgressBar1.Maximum = 100
                    Progress.blEdone = False
                    Progress.Enabled = False
                    Progress.ExtractWorker.RunWorkerAsync()
                    intElst += 1

                Catch ex As Exception

                End Try


            Else
                ' Extract-all mode: intElst is a position in lstEFile.Items, not in the selection.
                If intElst > lstEFile.Items.Count - 1 Then

                    If Progress.lstIndex.Items.Count > 0 Then
                        If blShow = True Then
                            IsExtractPending = False
                            IsAllExtractPending = True
                        End If
                        LoadName.Show()
                        LoadName.Label1.Text = "Removing and Loading hidden files..."
                        LoadName.lstIndex.Items.AddRange(Progress.lstIndex.Items)
                        LoadName.lstELength.Items.AddRange(Progress.lstELength.Items)
                        LoadName.blMsg = False
                        LoadName.HI = txtExtract.Text
                        LoadName.bgr.RunWorkerAsync()

                        Progress.Close()
                        Timer2.Enabled = False
                        Exit Sub

                    Else
                        Me.Enabled = True
                        bg.Enabled = True
                        Me.BringToFront()
                    End If

                    Progress.Close()
                    Timer2.Enabled = False
                    Exit Sub

                End If
                Try


                    If ReadRegE() = 0 Then

                        Me.Enabled = True
                        bg.Enabled = True
                        Me.BringToFront()

                        Progress.Close()
                        Timer2.Enabled = False
                        MessageBox.Show("No more extraction left!")
                        Exit Sub

                    End If

                    Dim strExtractF As String = lstEFile.Items.Item(intElst).ToString

                    If strExtractF.IndexOf(".") < 0 And blFoldersOnly = False Then
                        lstF.Items.Add(intElst)
                        intElst += 1
                        blShow = True
                        Exit Sub
                    End If

                    If Not StaysInFolder(txtTExtract.Text, strExtractF) Then
                        intElst += 1
                        Exit Sub
                    End If


                    Progress.ProgressBar1.Value = 0
                    Progress.FilePercentLabel.Text = 0

                    Progress.fBytes = lstBytes.Items.Item(intElst)
                    Progress.fText = lstText.Items.Item(intElst)

                    Progress.ExtractPath = txtTExtract.Text + (strExtractF)

                    If strExtractF.Length > 78 Then
                        Progress.lblName.Text = "Extracting " & strExtractF.Substring(0, 75) & "..."
                    Else
                        Progress.lblName.Text = "Extracting " & strExtractF
                    End If

                    Progress.ExtractHostPath = txtExtract.Text
                    Progress.ProgressBar1.Maximum = 100
                    Progress.blEdone = False
                    Progress.Enabled = False
                    Progress.ExtractWorker.RunWorkerAsync()
                    intElst += 1
                Catch ex As Exception
                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Works through the lstEFile indices set aside in lstF, one per tick, advancing intflst once
    ''' Progress reports the previous one done, and ends once the last one is done too.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick

        If lstF.Items.Count > 0 Then
            If intflst > lstF.Items.Count - 1 And Progress.blEdone = True Then

                If Progress.lstIndex.Items.Count > 0 Then

                    LoadName.Show()
                    LoadName.Label1.Text = "Removing and Loading hidden files..."
                    LoadName.lstIndex.Items.AddRange(Progress.lstIndex.Items)
                    LoadName.lstELength.Items.AddRange(Progress.lstELength.Items)
                    LoadName.blMsg = False
                    LoadName.HI = txtExtract.Text
                    LoadName.bgr.RunWorkerAsync()
                    Progress.Close()
                    Timer5.Enabled = False
                    Exit Sub
                Else
                    Me.Enabled = True
                    bg.Enabled = True
                    Me.BringToFront()
                End If

                Timer5.Enabled = False

                Exit Sub

            End If
            Try

                If Progress.blEdone = True Then

                    ' lstF holds indices into lstEFile, so the same value selects the name, the
                    ' bytes and the length.
                    Dim strExtractF As String = lstEFile.Items.Item(lstF.Items.Item(intflst))

                    If Not StaysInFolder(txtTExtract.Text, strExtractF) Then
                        intflst += 1
                        Exit Sub
                    End If

                    Progress.ProgressBar1.Value = 0
                    Progress.FilePercentLabel.Text = 0

                    Progress.fBytes = lstBytes.Items.Item(lstF.Items.Item(intflst))
                    Progress.fText = lstText.Items.Item(lstF.Items.Item(intflst))

                    Progress.ExtractPath = txtTExtract.Text + (strExtractF)

                    If strExtractF.Length > 78 Then
                        Progress.lblName.Text = "Extracting " & strExtractF.Substring(0, 75) & "..."
                    Else
                        Progress.lblName.Text = "Extracting " & strExtractF
                    End If

                    Progress.ExtractHostPath = txtExtract.Text
                    Progress.ProgressBar2.Maximum = 0
                    Progress.ProgressBar1.Maximum = 100
                    Progress.blEdone = False
                    Progress.Enabled = False
                    Progress.ExtractWorker.RunWorkerAsync()
                    intflst += 1

                End If
            Catch ex As Exception
            End Try


        End If

    End Sub

    Private Sub btnExtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtract.Click

        Dim blExist As Boolean = False
        FileEnc.blFail = False

        If txtExtract.Text.Length = 0 Then
            MessageBox.Show("Please select a file to extract!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnBrowse5.Focus()
            blExist = True
        End If

        Dim blFound As Boolean = My.Computer.FileSystem.FileExists(txtExtract.Text)
        If blFound = False Then
            MessageBox.Show(txtExtract.Text & " is not existed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnBrowse5.Focus()
            blExist = True
        End If

        If blExist = True Then
            Exit Sub

        End If

        Me.Enabled = False
        bg.Enabled = False
        Me.BringToFront()

        blFoldersOnly = True

        ' blFoldersOnly is reset for each run and becomes False as soon as any selected name
        ' contains a dot.
        For Each str As String In lstEFile.SelectedItems
            If str.IndexOf(".") > -1 Then
                blFoldersOnly = False
            End If
        Next

        Progress.Show()
        ' Each file gets 100 units on the overall bar. Example: 3 selected files give 300, and
        ' extract-all replaces this with the full item count times 100.
        Progress.ProgressBar2.Maximum = lstEFile.SelectedItems.Count * 100

        intElst = 0
        intflst = 0
        blShow = False
        lstF.Items.Clear()

        If cbE.Checked Then
            blOne = False
            Progress.blAll = True
            Progress.ProgressBar2.Maximum = lstEFile.Items.Count * 100
        Else
            Progress.blInFront = False
            blOne = True
            Progress.blAll = False

        End If

        Progress.Timer2.Enabled = True

        Timer2.Enabled = True

    End Sub

    Private Sub btnHFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHFolder.Click

        txtExtract.Clear()
        txtTExtract.Clear()
        FileEnc.blFail = False
        lstEFile.Items.Clear()

        Dim blExist As Boolean = False

        Dim blFound As Boolean = My.Computer.FileSystem.DirectoryExists(txtFolder.Text)
        If blFound = False Then
            MessageBox.Show(txtFolder.Text & " is not existed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtFolder.Clear()
            blExist = True

        ElseIf My.Computer.FileSystem.GetDirectories(txtFolder.Text).Count > 0 Then
            MessageBox.Show("Sorry, the folder cannot contains sub-folder.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            blExist = True
        End If

        ' A plain substring test, case-sensitive. Because txtFolder ends in the separator, a carrier inside
        ' that folder matches. An empty txtFolder matches at index 0, so this message also appears
        ' when no folder is chosen.
        If txtHFolder.Text.IndexOf(txtFolder.Text) > -1 Then
            MessageBox.Show("A folder cannot hide in a file that same directory as the folder", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnBrowse6.Focus()
            blExist = True
        End If


        If txtFolder.Text.Length = 0 Then
            MessageBox.Show("Please select a folder to hide!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnBrowse5.Focus()
            blExist = True
        End If


        If txtHFolder.Text.Length = 0 Then
            MessageBox.Show("Please select a file to carry hidden folder!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnBrowse6.Focus()
            blExist = True
        End If


        If blExist = True Then
            Exit Sub
        End If

        Me.Enabled = False
        bg.Enabled = False

        Progress.Show()
        ' Drops the trailing separator added by btnBrowse5. Example: "C:\data\" becomes "C:\data".
        Progress.lblName.Text = txtFolder.Text.Substring(0, txtFolder.Text.LastIndexOf(IO.Path.DirectorySeparatorChar))
        If cbHF.Checked Then
            Progress.DeleteFolderAfter = True
        Else
            Progress.DeleteFolderAfter = False

        End If

        Progress.FolderPath = txtFolder.Text.Substring(0, txtFolder.Text.LastIndexOf(IO.Path.DirectorySeparatorChar))
        ' The bar belongs to this thread, so it is set here and not in the worker.
        Progress.ProgressBar2.Maximum = CInt(My.Computer.FileSystem.GetFiles(Progress.FolderPath).Count / 100000)
        Progress.FolderHostPath = txtHFolder.Text
        Progress.Enabled = False
        Progress.FolderHideWorker.RunWorkerAsync()

    End Sub

    Private Sub btnBrowse1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse1.Click
        FileDialog.FileName = "Select any files to hide"
        FileDialog.Multiselect = True
        If FileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            lstFile.Items.Clear()
            lstFile.Items.AddRange(FileDialog.FileNames)
        End If

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        FileDialog.FileName = "Select any files to hide"
        FileDialog.Multiselect = True
        If FileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            lstFile.Items.AddRange(FileDialog.FileNames)
        End If
    End Sub

    Private Sub btnBrowse2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse2.Click
        FileDialog.FileName = "Hide In"
        FileDialog.Multiselect = False
        If FileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Compares the last three characters without regard to case, so "notes.TXT" is
            ' rejected, and so is a name ending in "txt" with no dot.
            If FileDialog.FileName.Substring(FileDialog.FileName.Length - 3, 3).ToLower = "txt" Then
                MessageBox.Show("Files can't hide in a TXT file!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                txtHFile.Text = FileDialog.FileName
            End If
        End If
    End Sub

    Private Sub btnBrowse5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse5.Click
        If FolderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The trailing separator is required: btnHFolder_Click strips it off, and its substring
            ' check depends on it.
            txtFolder.Text = FolderBrowser.SelectedPath & IO.Path.DirectorySeparatorChar
        End If
    End Sub

    Private Sub btnBrowse6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse6.Click
        FileDialog.FileName = "Hide In"
        FileDialog.Multiselect = False
        If FileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If FileDialog.FileName.Substring(FileDialog.FileName.Length - 3, 3).ToLower = "txt" Then
                MessageBox.Show("Folder can't hide in a TXT file!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                txtHFolder.Text = FileDialog.FileName
            End If
        End If
    End Sub

    Private Sub lstFile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstFile.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' i is reset on every pass, so the first selected item is always the one removed,
            ' until the selection is empty.
            Do Until lstFile.SelectedItems.Count = 0
                Dim i As Integer = 0
                lstFile.Items.Remove(lstFile.SelectedItems(i))
                i += 1
            Loop
        End If
    End Sub

    Private Sub lstEFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEFile.DoubleClick

        Me.Enabled = False
        bg.Enabled = False

        blFoldersOnly = True
        For Each strF As String In lstEFile.SelectedItems
            If strF.IndexOf(".") > -1 Then
                blFoldersOnly = False
            End If
        Next

        Progress.Show()
        Progress.ProgressBar2.Maximum = lstEFile.SelectedItems.Count * 100


        blOne = True
        intElst = 0
        intflst = 0
        blShow = False
        lstF.Items.Clear()

        Progress.blAll = False

        Progress.Timer2.Enabled = True

        Timer2.Enabled = True

    End Sub

    Private Sub lstEFile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstEFile.KeyDown

        If e.KeyCode = Keys.Enter Then


            Me.Enabled = False
            bg.Enabled = False

            blFoldersOnly = True
            For Each strF As String In lstEFile.SelectedItems
                If strF.IndexOf(".") > -1 Then
                    blFoldersOnly = False
                End If
            Next

            Progress.Show()
            Progress.ProgressBar2.Maximum = lstEFile.SelectedItems.Count * 100

            blOne = True
            intElst = 0
            intflst = 0
            blShow = False
            lstF.Items.Clear()

            Progress.blAll = False

            Progress.Timer2.Enabled = True

            Timer2.Enabled = True

        End If
    End Sub

    Private Sub btnBrowse3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse3.Click
        FileDialog.FileName = "Please select the file to carry hidden file"
        FileDialog.Multiselect = False
        If FileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtExtract.Text = FileDialog.FileName
            ' The default extract target is the carrier's own folder, with the trailing separator kept
            ' so that names can be appended directly.
            txtTExtract.Text = FileDialog.FileName.Substring(0, FileDialog.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

            Me.Enabled = False
            bg.Enabled = False

            LoadName.Show()
            LoadName.HI = FileDialog.FileName
            LoadName.bgl.RunWorkerAsync()

        End If
    End Sub

    Private Sub btnBrowse4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse4.Click
        If FolderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtTExtract.Text = FolderBrowser.SelectedPath & IO.Path.DirectorySeparatorChar
        End If
    End Sub

    ''' <summary>
    ''' Remaining hide runs are stored as a count of spaces. iLength is checked first, and four
    ''' spaces there means none are left. Otherwise sLength decides: one space gives 3, two give 2,
    ''' three give 1, and anything else (missing or empty included) gives 0.
    ''' </summary>
    Public Shared Function ReadRegH() As Integer

        Const RV As RegistryHive = RegistryHive.CurrentUser
        Dim str = ModReg.RegValue(RV, "Control Panel\International", "iLength", "")
        If str = " " Then
            Return 3
        ElseIf str = "  " Then
            Return 2
        ElseIf str = "   " Then
            Return 1
        ElseIf str = "    " Then
            Return 0
        End If

        str = ModReg.RegValue(RV, "Control Panel\International", "sLength", "")
        If str = " " Then
            Return 3
        ElseIf str = "  " Then
            Return 2
        ElseIf str = "   " Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Moves the hide allowance down one step and returns the count from before the step. Example:
    ''' with sLength " ", both values become "  " and the result is 3; ReadRegH then reads iLength "
    ''' " and returns 2.
    ''' </summary>
    Public Shared Function WriteRegH() As Integer

        Const RV As RegistryHive = RegistryHive.CurrentUser
        Dim str = ModReg.RegValue(RV, "Control Panel\International", "sLength", "")
        If str = " " Then
            Call ModReg.SetRegValue(RV, "Control Panel\International", "sLength", "  ", "")
            Call ModReg.SetRegValue(RV, "Control Panel\International", "iLength", "  ", "")
            Return 3
        ElseIf str = "  " Then
            Call ModReg.SetRegValue(RV, "Control Panel\International", "sLength", "   ", "")
            Call ModReg.SetRegValue(RV, "Control Panel\International", "iLength", "   ", "")
            Return 2
        ElseIf str = "   " Then
            ' On the last step sLength is emptied and iLength is set to four spaces, so ReadRegH
            ' returns 0 from iLength without reading sLength.
            Call ModReg.SetRegValue(RV, "Control Panel\International", "sLength", "", "")
            Call ModReg.SetRegValue(RV, "Control Panel\International", "iLength", "    ", "")
            Return 1
        Else
            Call ModReg.SetRegValue(RV, "Control Panel\International", "iLength", "    ", "")
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Same encoding as ReadRegH, for extract runs: DragWindow plays the part of iLength and
    ''' sNumber the part of sLength.
    ''' </summary>
    Public Shared Function ReadRegE() As Integer

        Const RV As RegistryHive = RegistryHive.CurrentUser
        Dim str = ModReg.RegValue(RV, "Control Panel\Desktop", "DragWindow", "")
        If str = " " Then
            Return 3
        ElseIf str = "  " Then
            Return 2
        ElseIf str = "   " Then
            Return 1
        ElseIf str = "    " Then
            Return 0
        End If

        str = ModReg.RegValue(RV, "Control Panel\International", "sNumber", "")
        If str = " " Then
            Return 3
        ElseIf str = "  " Then
            Return 2
        ElseIf str = "   " Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same stepping as WriteRegH, with sNumber as the counter and DragWindow as the marker
    ''' ReadRegE checks first.
    ''' </summary>
    Public Shared Function WriteRegE() As Integer

        Const RV As RegistryHive = RegistryHive.CurrentUser
        Dim str = ModReg.RegValue(RV, "Control Panel\International", "sNumber", "")
        If str = " " Then
            Call ModReg.SetRegValue(RV, "Control Panel\International", "sNumber", "  ", "")
            Call ModReg.SetRegValue(RV, "Control Panel\Desktop", "DragWindow", "  ", "")
            Return 3
        ElseIf str = "  " Then
            Call ModReg.SetRegValue(RV, "Control Panel\International", "sNumber", "   ", "")
            Call ModReg.SetRegValue(RV, "Control Panel\Desktop", "DragWindow", "   ", "")
            Return 2
        ElseIf str = "   " Then
            Call ModReg.SetRegValue(RV, "Control Panel\International", "sNumber", "", "")
            Call ModReg.SetRegValue(RV, "Control Panel\Desktop", "DragWindow", "    ", "")
            Return 1
        Else
            Call ModReg.SetRegValue(RV, "Control Panel\Desktop", "DragWindow", "    ", "")
            Return 0
        End If

    End Function

    ''' <summary>
    ''' True only when baseDir + name resolves strictly below baseDir. A trailing separator is added
    ''' to root so that "C:\out" does not accept "C:\outer\x". The length test rejects a target
    ''' equal to the folder itself. An empty baseDir resolves against the current directory. Any
    ''' exception, such as invalid path characters, returns False, and the callers then skip the
    ''' entry.
    ''' </summary>
    Private Function StaysInFolder(ByVal baseDir As String, ByVal name As String) As Boolean
        Try
            Dim root As String = IO.Path.GetFullPath(If(baseDir.Length = 0, ".", baseDir))
            If Not root.EndsWith(IO.Path.DirectorySeparatorChar.ToString) Then
                root &= IO.Path.DirectorySeparatorChar
            End If
            ' The name is joined to baseDir with no separator, so baseDir must already end in the separator,
            ' as the browse handlers make sure it does.
            Dim target As String = IO.Path.GetFullPath(baseDir + name)
            Return target.StartsWith(root, StringComparison.OrdinalIgnoreCase) AndAlso target.Length > root.Length
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns -1 only when both first-checked markers (iLength and DragWindow) hold four spaces.
    ''' In every other case it reaches End Function and returns the Integer default, 0.
    ''' </summary>
    Private Function RegNO() As Integer
        Const RV As RegistryHive = RegistryHive.CurrentUser

        Dim strE = ModReg.RegValue(RV, "Control Panel\International", "iLength", "")
        Dim strH = ModReg.RegValue(RV, "Control Panel\Desktop", "DragWindow", "")

        If strE = "    " And strH = "    " Then
            Return -1
        End If

    End Function


    Private Sub Veil_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        bg.Show()
        bg.AddOwnedForm(Me)

        pExtract.Visible = False

        ' And binds tighter than Or, so this reads (H = 0 And E = 0) Or RegNO() = -1. And/Or do
        ' not short-circuit, so all three reads always run.
        If ReadRegH() = 0 And ReadRegE() = 0 Or RegNO() = -1 Then
            MessageBox.Show("To get a full version of Veil, Please visit http://www.vendor.example, thanks for using Veil.", "No more function left")
            Me.Close()
        Else
            MessageBox.Show(ReadRegH() & " Hiding left," & ReadRegE() & " Extraction left.")
        End If

    End Sub

    Private Sub pbMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbMinimize.Click
        'Minimize
        blRestoreStart = True
        blMinimizing = True
        Timer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Fades by 0.04 per tick. The bitmap alpha works out to Opacity * 255; for example, 0.5 gives
    ''' 127.5. The test is &lt; 0.01 because repeated 0.04 steps do not land exactly on 0.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        If WindowState = FormWindowState.Normal Then
            If blMinimizing = True Then
                Me.Opacity -= 0.04

                If bg.pb Then
                    bg.SelectBitmap(bg.PictureBox1.Image, Me.Opacity * 100 * 255 / 100)
                Else
                    bg.SelectBitmap(bg.PictureBox2.Image, Me.Opacity * 100 * 255 / 100)
                End If

                If Me.Opacity = 0 Or Me.Opacity < 0.01 Then
                    WindowState = FormWindowState.Minimized
                    blMinimizing = False
                End If
            Else
                ' When the window is restored, blRestoreStart is still True from pbMinimize, so the
                ' first tick starts from 0.01 and repaints before fading in.
                If blRestoreStart = True Then
                    Me.Opacity = 0.01
                    Me.Refresh()
                    blRestoreStart = False
                Else

                    Me.Opacity += 0.04

                    If bg.pb Then
                        bg.SelectBitmap(bg.PictureBox1.Image, Me.Opacity * 100 * 255 / 100)
                    Else
                        bg.SelectBitmap(bg.PictureBox2.Image, Me.Opacity * 100 * 255 / 100)
                    End If

                    If Me.Opacity = 1 Or Me.Opacity > 0.99 Then
                        Timer3.Enabled = False

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub pbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbClose.Click
        'Close
        Timer4.Enabled = True

    End Sub

    ''' <summary>
    ''' The designer enables this timer and sets Opacity to 0, so the first run fades the window in
    ''' at startup. After that blStart is False, and pbClose's later run fades out and closes.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick

        If blStart = True Then
            'Start
            Me.Opacity += 0.04
            bg.SelectBitmap(bg.PictureBox1.Image, Me.Opacity * 100 * 255 / 100)


            ' The fade-in ends once Opacity passes 0.99.
            If Me.Opacity = 100 Or Me.Opacity > 0.99 Then
                blStart = False
                Timer4.Enabled = False
                Exit Sub

            End If
        Else
            'Close

            Me.Opacity -= 0.04
            If bg.pb Then
                bg.SelectBitmap(bg.PictureBox1.Image, Me.Opacity * 100 * 255 / 100)
            Else
                bg.SelectBitmap(bg.PictureBox2.Image, Me.Opacity * 100 * 255 / 100)
            End If


            If Me.Opacity = 0 Or Me.Opacity < 0.01 Then
                Me.Close()


            End If

        End If
    End Sub

    
End Class

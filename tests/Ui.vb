<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' forms on one UI thread (the forms' default instances are per thread) and
''' answers the dialogs that appear there or on the workers' threads, as a user would.
''' </summary>
Friend Module Ui
    ''' <summary>Caption and text of every message box answered, in order.</summary>
    Private said As New List(Of String)
    Public ReadOnly Property Messages As String()
        Get
            SyncLock said
                Return said.ToArray
            End SyncLock
        End Get
    End Property
    ''' <summary>The password typed in a password dialog; Nothing cancels it.</summary>
    Public Password As String = "secret"
    ''' <summary>The password dialogs answered in this test: each thread keeps its own for the next.</summary>
    Public PasswordDialogs As New List(Of pD)
    ''' <summary>The file that a file dialog picks.</summary>
    Public PickFile As String = ""
    ''' <summary>The button that a Yes/No message box gets, by its caption.</summary>
    Public Answer As Func(Of String, DialogResult) = Function(caption) DialogResult.Yes
    Private answered As New HashSet(Of Form)
    ''' <summary>The password dialogs that answer themselves each time their thread shows them.</summary>
    Private hooked As New HashSet(Of Form)

    Private work As New Concurrent.BlockingCollection(Of Action)
    Private uiThread As Threading.Thread
    Private context As UiContext
    ''' <summary>Held by the UI thread while it pumps messages.</summary>
    Private ReadOnly pumping As New Object
    ''' <summary>
    ''' Set on the UI thread, and so on each worker that it starts: a worker's thread takes pumping
    ''' before its DoWork begins, so it does not begin beside the rest of the pump that started it.
    ''' </summary>
    Private ReadOnly startedByUi As New Threading.AsyncLocal(Of Boolean)(Sub(e)
                                                                            If e.ThreadContextChanged AndAlso e.CurrentValue Then
                                                                                SyncLock pumping
                                                                                End SyncLock
                                                                            End If
                                                                        End Sub)

    ''' <summary>
    ''' The UI thread's synchronization context: Windows Forms' own, which brings the workers'
    ''' completions back, with a count of the workers whose DoWork is running.
    ''' </summary>
    Private Class UiContext
        Inherits Threading.SynchronizationContext
        Private ReadOnly forms As New WindowsFormsSynchronizationContext()
        Public Running As Integer
        Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            forms.Post(d, state)
        End Sub
        Public Overrides Sub Send(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            forms.Send(d, state)
        End Sub
        Public Overrides Sub OperationStarted()
            Threading.Interlocked.Increment(Running)
        End Sub
        Public Overrides Sub OperationCompleted()
            Threading.Interlocked.Decrement(Running)
        End Sub
        Public Overrides Function CreateCopy() As Threading.SynchronizationContext
            Return Me
        End Function
    End Class

    ''' <summary>
    ''' Runs test on the one UI thread of the run: under Mono the Windows Forms synchronization
    ''' context, which brings the workers' completions back, belongs to the first thread that uses it.
    ''' </summary>
    Public Sub Run(ByVal test As Action)
        If uiThread Is Nothing Then
            Dim ready As New Threading.ManualResetEventSlim
            uiThread = New Threading.Thread(Sub()
                                                ' As Application.Run does for the program's own thread. The
                                                ' controls made on it later keep this context.
                                                context = New UiContext()
                                                Threading.SynchronizationContext.SetSynchronizationContext(context)
                                                WindowsFormsSynchronizationContext.AutoInstall = False
                                                startedByUi.Value = True
                                                ready.Set()
                                                For Each item As Action In work.GetConsumingEnumerable()
                                                    item()
                                                Next
                                            End Sub)
            uiThread.IsBackground = True
            uiThread.Start()
            ' Windows Forms starts on the UI thread before the answerer looks at any form.
            ready.Wait()
            Dim answerer As New Threading.Thread(Sub()
                                                     Do
                                                         Threading.Thread.Sleep(50)
                                                         AnswerDialogs()
                                                     Loop
                                                 End Sub)
            answerer.IsBackground = True
            answerer.Start()
        End If
        SyncLock said
            said.Clear()
        End SyncLock
        SyncLock answered
            answered.Clear()
        End SyncLock
        Password = "secret"
        SyncLock PasswordDialogs
            PasswordDialogs.Clear()
        End SyncLock
        Answer = Function(caption) DialogResult.Yes
        Dim failure As Exception = Nothing
        Dim finished As New Threading.ManualResetEventSlim
        work.Add(Sub()
                     Try
                         test()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         ' The next test starts from new default instances.
                         For Each f As Form In OpenForms().Where(Function(x) Not x.InvokeRequired)
                             f.Dispose()
                         Next
                         finished.Set()
                     End Try
                 End Sub)
        Assert.True(finished.Wait(TimeSpan.FromMinutes(3)), "The test did not finish. Messages: " & String.Join(" | ", Messages))
        If failure IsNot Nothing Then
            Throw New Exception(failure.Message & " Messages: " & String.Join(" | ", Messages), failure)
        End If
    End Sub

    ''' <summary>
    ''' Answers each dialog once while it is up, on the dialog's own thread. Under Mono, BeginInvoke
    ''' on a form without a handle makes one on the calling thread, so a dialog is reached only once
    ''' its own thread has made its handle. A password dialog is reached once: from then on it
    ''' answers itself each time its thread shows it. A form that goes away meanwhile throws, and is
    ''' left to the next round.
    ''' </summary>
    Private Sub AnswerDialogs()
        Try
            For Each f As Form In OpenForms()
                If hooked.Contains(f) Then
                    Continue For
                End If
                SyncLock answered
                    If Not f.Visible Then
                        answered.Remove(f)
                        Continue For
                    ElseIf answered.Contains(f) OrElse Not f.IsHandleCreated Then
                        Continue For
                    End If
                End SyncLock
                If TypeOf f Is pD Then
                    hooked.Add(f)
                    f.BeginInvoke(Sub()
                                      AddHandler f.VisibleChanged, Sub() If f.Visible Then AnswerPassword(CType(f, pD))
                                      AnswerPassword(CType(f, pD))
                                  End Sub)
                Else
                    Dim reply As Action = DialogReply(f)
                    If reply IsNot Nothing Then
                        SyncLock answered
                            answered.Add(f)
                        End SyncLock
                        f.BeginInvoke(reply)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' On the dialog's thread: types Password (or, with Nothing, cancels) and closes the dialog in two
    ''' steps. Mono keeps one caret for all threads and can draw it from another thread as the dialog
    ''' closes: the box lets it go first, then the dialog closes.
    ''' </summary>
    Private Sub AnswerPassword(ByVal d As pD)
        SyncLock PasswordDialogs
            PasswordDialogs.Add(d)
        End SyncLock
        Dim typed As Boolean = False
        Dim steps As New Timer With {.Interval = 300}
        AddHandler steps.Tick, Sub()
                                   If Not typed Then
                                       d.TextBox1.Text = Password
                                       d.btnOK.Focus()
                                       typed = True
                                   Else
                                       steps.Dispose()
                                       d.DialogResult = If(Password Is Nothing, DialogResult.Cancel, DialogResult.OK)
                                   End If
                               End Sub
        steps.Start()
    End Sub

    ''' <summary>The open forms of all threads, taken while none opens or closes.</summary>
    Private Function OpenForms() As List(Of Form)
        Do
            Try
                Return Application.OpenForms.Cast(Of Form).ToList
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Function

    Private Function DialogReply(ByVal f As Form) As Action
        If f.GetType.Name.EndsWith("MessageBoxForm") Then
            Dim text As String = f.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(x) x.Name = "msgbox_text").Select(Function(x) CStr(x.GetValue(f))).FirstOrDefault
            SyncLock said
                said.Add(f.Text & ": " & text)
            End SyncLock
            Dim buttons As List(Of Button) = Controls(f).OfType(Of Button).ToList
            Dim result As DialogResult = If(buttons.Count > 1, Answer(f.Text), DialogResult.OK)
            Return Sub() f.DialogResult = result
        ElseIf f.GetType.Name = "DialogForm" Then
            ' Mono's file dialog: the file name box is the last plain ComboBox.
            Return Sub()
                       Controls(f).OfType(Of ComboBox).Last(Function(c) c.GetType Is GetType(ComboBox)).Text = PickFile
                       Controls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                   End Sub
        End If
        Return Nothing
    End Function

    Private Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>Clicks (or double-clicks) the control, as a user would, through its own handlers.</summary>
    Public Sub Click(ByVal target As Control, Optional ByVal twice As Boolean = False)
        GetType(Control).GetMethod(If(twice, "OnDoubleClick", "OnClick"), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Pumps the UI thread's messages until done holds, for at most a minute. Under Mono, text drawn
    ''' or measured on two threads at once corrupts memory, and a worker builds and shows its dialogs
    ''' itself: the UI thread waits while a worker runs, and a worker waits for the pump that started
    ''' it to end.
    ''' </summary>
    Public Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddMinutes(1)
        Do Until done()
            If Now > until Then
                Assert.True(False, "Timed out. Messages: " & String.Join(" | ", Messages))
            End If
            If Threading.Volatile.Read(context.Running) = 0 Then
                SyncLock pumping
                    Application.DoEvents()
                End SyncLock
            End If
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>Sets the trial allowance through the program's own registry module.</summary>
    Public Sub SetAllowance(ByVal hides As String, ByVal extractions As String)
        ModReg.SetRegValue(RegistryHive.CurrentUser, "Control Panel\International", "sLength", hides)
        ModReg.SetRegValue(RegistryHive.CurrentUser, "Control Panel\International", "iLength", "")
        ModReg.SetRegValue(RegistryHive.CurrentUser, "Control Panel\International", "sNumber", extractions)
        ModReg.SetRegValue(RegistryHive.CurrentUser, "Control Panel\Desktop", "DragWindow", "")
    End Sub

    ''' <summary>The program's default form instances of the calling thread.</summary>
    Public ReadOnly Property Forms As Global.Veil.My.MyProject.MyForms
        Get
            Return Global.Veil.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Shows Veil with an allowance, as the program starts it.</summary>
    Public Sub StartVeil()
        SetAllowance(" ", " ")
        Forms.Veil.Show()
        WaitFor(Function() Messages.Count > 0)
    End Sub

    Public Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "veil-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>Bytes 0 to 255, repeated, so that every byte value goes through.</summary>
    Public Function Sample(ByVal length As Integer, ByVal seed As Integer) As Byte()
        Return Enumerable.Range(seed, length).Select(Function(i) CByte(i Mod 256)).ToArray
    End Function
End Module

Public Class ExtractTests
    ''' <summary>
    ''' A carrier holding a.dat, b.doc and the folder docs, hidden through Veil's own hide path,
    ''' opened on the Extract page. Returns the carrier's path; its first 3000 bytes are its own.
    ''' </summary>
    Private Shared Function OpenSample() As String
        Ui.StartVeil()
        Dim dir As String = Ui.NewFolder()
        Dim carrier As String = Path.Combine(dir, "carrier.jpg")
        File.WriteAllBytes(carrier, Ui.Sample(3000, 50))
        File.WriteAllBytes(Path.Combine(dir, "a.dat"), Ui.Sample(120000, 0))
        File.WriteAllBytes(Path.Combine(dir, "b.doc"), Ui.Sample(900, 200))
        Dim folder As String = Path.Combine(Ui.NewFolder(), "docs")
        Directory.CreateDirectory(folder)
        File.WriteAllBytes(Path.Combine(folder, "x.dat"), Ui.Sample(2000, 3))
        HideTests.HideFiles(carrier, Path.Combine(dir, "a.dat"), Path.Combine(dir, "b.doc"))
        Ui.SetAllowance(" ", " ")
        HideTests.HideFolder(carrier, folder)
        Ui.SetAllowance(" ", " ")
        Ui.Click(Ui.Forms.bg.lblExtract)
        Ui.PickFile = carrier
        Ui.Forms.Veil.btnBrowse3.PerformClick()
        Ui.WaitFor(Function() Ui.Messages.Last.StartsWith("Loaded"))
        Return carrier
    End Function

    ''' <summary>Extracts to target (a new folder by default) with Extract IT, or with a double-click on the list, and returns it.</summary>
    Private Shared Function Extract(ByVal all As Boolean, ByVal selected As Integer, Optional ByVal target As String = Nothing, Optional ByVal byDoubleClick As Boolean = False) As String
        Dim v As Global.Veil.Veil = Ui.Forms.Veil
        target = If(target, Ui.NewFolder())
        v.txtTExtract.Text = target & Path.DirectorySeparatorChar
        v.cbE.Checked = all
        v.lstEFile.ClearSelected()
        v.lstEFile.SetSelected(selected, True)
        If byDoubleClick Then
            Ui.Click(v.lstEFile, twice:=True)
        Else
            v.btnExtract.PerformClick()
        End If
        Ui.WaitFor(Function() v.Enabled AndAlso Not v.Timer2.Enabled AndAlso Not v.Timer5.Enabled)
        Return target
    End Function

    Private Shared Function Names() As String()
        Return Ui.Forms.Veil.lstEFile.Items.Cast(Of String).ToArray
    End Function

    <Fact>
    Public Sub OpeningACarrierListsItsFilesAndFolder()
        Ui.Run(Sub()
                   Dim carrier As String = OpenSample()
                   Assert.Equal({"a.dat", "b.doc", "docs"}, Names)
                   Assert.Equal("Loaded: 3 hidden files and folders found.", Ui.Messages.Last)
                   Assert.Equal(Path.GetDirectoryName(carrier) & Path.DirectorySeparatorChar, Ui.Forms.Veil.txtTExtract.Text)
                   Assert.True(Ui.Forms.Veil.pExtract.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExtractingASelectedFileWritesItAndRemovesItFromTheCarrier()
        Ui.Run(Sub()
                   Dim carrier As String = OpenSample()
                   Dim target As String = Extract(False, 0)
                   Assert.Equal(Ui.Sample(120000, 0), File.ReadAllBytes(Path.Combine(target, "a.dat")))
                   Assert.Equal({"a.dat"}, Directory.GetFiles(target).Select(Function(f) Path.GetFileName(f)))
                   Assert.Equal({"b.doc", "docs"}, Names)
                   Assert.DoesNotContain("a.dat.veil", Text.Encoding.Default.GetString(File.ReadAllBytes(carrier)))
                   Assert.Equal(2, Global.Veil.Veil.ReadRegE())
               End Sub)
    End Sub

    <Theory>
    <InlineData(1252)>
    <InlineData(65001)>
    Public Sub ExtractingAllWritesEverythingAndLeavesTheCarrierAsItWas(ByVal codePage As Integer)
        ' The system's default code page; Mono takes it from the locale, mostly UTF-8.
        Dim defaultEncoding As Reflection.FieldInfo = GetType(Text.Encoding).GetField("defaultEncoding", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        defaultEncoding.SetValue(Nothing, Text.Encoding.GetEncoding(codePage))
        Try
            Ui.Run(Sub()
                       Dim carrier As String = OpenSample()
                       ' With a file selected, the folder is set aside and extracted after the files.
                       Dim target As String = Extract(True, 0)
                       Assert.Equal(Ui.Sample(120000, 0), File.ReadAllBytes(Path.Combine(target, "a.dat")))
                       Assert.Equal(Ui.Sample(900, 200), File.ReadAllBytes(Path.Combine(target, "b.doc")))
                       Assert.Equal(Ui.Sample(2000, 3), File.ReadAllBytes(Path.Combine(target, "docs", "x.dat")))
                       Assert.Equal(Ui.Sample(3000, 50), File.ReadAllBytes(carrier))
                       Assert.Empty(Names)
                   End Sub)
        Finally
            defaultEncoding.SetValue(Nothing, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub AWrongPasswordNoToReplaceOrNoAllowanceLeavesNothingBehind()
        Ui.Run(Sub()
                   Dim carrier As String = OpenSample()
                   Dim before() As Byte = File.ReadAllBytes(carrier)
                   Ui.Password = "wrong"
                   Dim fileTarget As String = Extract(False, 0)
                   Dim folderTarget As String = Extract(False, 2)
                   Assert.Empty(Directory.GetFileSystemEntries(fileTarget))
                   Assert.Empty(Directory.GetFileSystemEntries(folderTarget))
                   Assert.Equal(before, File.ReadAllBytes(carrier))
                   Assert.Equal({"a.dat", "b.doc", "docs"}, Names)
                   Assert.Equal(2, Ui.Messages.Where(Function(m) m = "Error: The password is wrong!").Count)
                   ' "No" to replace keeps the file that is there, and nothing is left beside it.
                   Dim kept As String = Ui.NewFolder()
                   File.WriteAllBytes(Path.Combine(kept, "b.doc"), Ui.Sample(10, 0))
                   Ui.Answer = Function(caption) DialogResult.No
                   Extract(False, 1, kept)
                   Assert.Equal({Path.Combine(kept, "b.doc")}, Directory.GetFiles(kept))
                   Assert.Equal(Ui.Sample(10, 0), File.ReadAllBytes(Path.Combine(kept, "b.doc")))
                   Assert.Equal(before, File.ReadAllBytes(carrier))
                   Ui.SetAllowance(" ", "")
                   Assert.Empty(Directory.GetFileSystemEntries(Extract(False, 1)))
                   Assert.Equal(": No more extraction left!", Ui.Messages.Last)
                   Assert.Equal(before, File.ReadAllBytes(carrier))
               End Sub)
    End Sub

    <Fact>
    Public Sub AfterAWrongPasswordTheRightOneByDoubleClickExtractsAndRemovesTheEntry()
        Ui.Run(Sub()
                   Dim carrier As String = OpenSample()
                   Ui.Password = "wrong"
                   Extract(False, 0)
                   Ui.Password = "secret"
                   Dim target As String = Extract(False, 1, byDoubleClick:=True)
                   Assert.Equal(Ui.Sample(900, 200), File.ReadAllBytes(Path.Combine(target, "b.doc")))
                   Assert.Equal({"a.dat", "docs"}, Names)
                   Assert.DoesNotContain("b.doc.veil", Text.Encoding.Default.GetString(File.ReadAllBytes(carrier)))
                   Assert.Equal(2, Global.Veil.Veil.ReadRegE())
               End Sub)
    End Sub
End Class

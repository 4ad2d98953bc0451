Public Class HideTests
    Private Const FileStart As String = "!@#$|+_-=\"
    Private Const FileMiddle As String = "%^&*_+|-=\"
    Private Const FileEnd As String = "@$^*+_|\-="

    ''' <summary>Hides the files into the carrier through Veil's Hide IT, and waits for its end.</summary>
    Friend Shared Sub HideFiles(ByVal carrier As String, ByVal ParamArray files() As String)
        Dim v As Global.Veil.Veil = Ui.Forms.Veil
        v.lstFile.Items.Clear()
        v.lstFile.Items.AddRange(files)
        v.txtHFile.Text = carrier
        v.btnHFile.PerformClick()
        Ui.WaitFor(Function() v.Enabled AndAlso Not v.Timer1.Enabled)
    End Sub

    ''' <summary>Hides the folder into the carrier through Veil's folder Hide IT.</summary>
    Friend Shared Sub HideFolder(ByVal carrier As String, ByVal folder As String)
        Dim v As Global.Veil.Veil = Ui.Forms.Veil
        v.txtFolder.Text = folder & Path.DirectorySeparatorChar
        v.txtHFolder.Text = carrier
        v.btnHFolder.PerformClick()
        Ui.WaitFor(Function() v.Enabled)
    End Sub

    ''' <summary>The decrypted content of the file that the carrier holds under name.</summary>
    Private Shared Function ReadBack(ByVal carrier As String, ByVal name As String) As Byte()
        Dim s As String = Text.Encoding.Default.GetString(File.ReadAllBytes(carrier))
        Dim first As Integer = s.IndexOf(FileStart & name & ".veil", StringComparison.Ordinal) + 10 + name.Length + 5
        Dim last As Integer = s.IndexOf(FileMiddle & name & ".veil" & FileEnd, StringComparison.Ordinal)
        Dim temp As String = Path.Combine(Ui.NewFolder(), name)
        File.WriteAllBytes(temp & ".veil", Text.Encoding.Default.GetBytes(s.Substring(first, last - first)))
        FileEnc.Eod(temp & ".veil", temp, FileEnc.CreateKey("secret"), FileEnc.CreateIV("secret"), FileEnc.CryptoAction.ActionDecrypt)
        Return File.ReadAllBytes(temp)
    End Function

    <Fact>
    Public Sub HidingTwoFilesAppendsBothIntactAndStepsTheAllowance()
        Ui.Run(Sub()
                   Ui.StartVeil()
                   Dim dir As String = Ui.NewFolder()
                   Dim carrier As String = Path.Combine(dir, "carrier.jpg")
                   File.WriteAllBytes(carrier, Ui.Sample(3000, 50))
                   File.WriteAllBytes(Path.Combine(dir, "a.dat"), Ui.Sample(120000, 0))
                   File.WriteAllBytes(Path.Combine(dir, "b.doc"), Ui.Sample(900, 200))
                   HideFiles(carrier, Path.Combine(dir, "a.dat"), Path.Combine(dir, "b.doc"))
                   Assert.Equal(Ui.Sample(3000, 50), File.ReadAllBytes(carrier).Take(3000))
                   Assert.Equal(Ui.Sample(120000, 0), ReadBack(carrier, "a.dat"))
                   Assert.Equal(Ui.Sample(900, 200), ReadBack(carrier, "b.doc"))
                   Assert.False(File.Exists(Path.Combine(dir, "a.dat")))
                   Assert.False(File.Exists(Path.Combine(dir, "b.doc")))
                   Assert.Equal(1, Global.Veil.Veil.ReadRegH())
                   Assert.Equal("Password: Do you want to hide all files with this password?", Ui.Messages(1))
                   Assert.Equal("Success: Successful hide all files.", Ui.Messages.Last)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnsweringNoAsksThePasswordPerFileAndRestoresEachOriginal()
        Ui.Run(Sub()
                   Ui.StartVeil()
                   Ui.Answer = Function(caption) DialogResult.No
                   Ui.Forms.Veil.cbH.Checked = False
                   Dim dir As String = Ui.NewFolder()
                   Dim carrier As String = Path.Combine(dir, "carrier.jpg")
                   File.WriteAllBytes(carrier, Ui.Sample(100, 0))
                   File.WriteAllBytes(Path.Combine(dir, "a.dat"), Ui.Sample(700, 1))
                   File.WriteAllBytes(Path.Combine(dir, "b.dat"), Ui.Sample(800, 2))
                   HideFiles(carrier, Path.Combine(dir, "a.dat"), Path.Combine(dir, "b.dat"))
                   Assert.Equal(2, Ui.Messages.Where(Function(m) m.StartsWith("Password:")).Count)
                   Assert.Equal(Ui.Sample(700, 1), File.ReadAllBytes(Path.Combine(dir, "a.dat")))
                   Assert.Equal(Ui.Sample(800, 2), File.ReadAllBytes(Path.Combine(dir, "b.dat")))
                   Assert.Equal(Ui.Sample(800, 2), ReadBack(carrier, "b.dat"))
                   Assert.Empty(Directory.GetFiles(dir, "*.veil"))
               End Sub)
    End Sub

    <Fact>
    Public Sub HidingAFolderWritesItsSegmentAndRemovesTheFolder()
        Ui.Run(Sub()
                   Ui.StartVeil()
                   Dim dir As String = Ui.NewFolder()
                   Dim carrier As String = Path.Combine(dir, "carrier.jpg")
                   File.WriteAllBytes(carrier, Ui.Sample(100, 0))
                   Dim folder As String = Path.Combine(Ui.NewFolder(), "docs")
                   Directory.CreateDirectory(folder)
                   File.WriteAllBytes(Path.Combine(folder, "x.dat"), Ui.Sample(2000, 3))
                   HideFolder(carrier, folder)
                   Dim s As String = Text.Encoding.Default.GetString(File.ReadAllBytes(carrier))
                   Assert.StartsWith(")+^(&*$#!@docs!@#$|+_-=1x.dat.veil", s.Substring(100))
                   Assert.EndsWith("%^&*_+|-=2x.dat.veil@$^*+_|\-3+$@#^&*$(%docs$%@^&*!)(^", s)
                   Assert.False(Directory.Exists(folder))
                   Assert.Equal(2, Global.Veil.Veil.ReadRegH())
                   Assert.Equal("Success: Successful hide folder.", Ui.Messages.Last)
                   ' The folder's password does not stay in its thread's dialog, so a file hidden
                   ' next is hidden with the password typed for it.
                   Assert.All(Ui.PasswordDialogs, Sub(d) Assert.Equal("", d.TextBox1.Text))
                   File.WriteAllBytes(Path.Combine(dir, "a.dat"), Ui.Sample(700, 1))
                   HideFiles(carrier, Path.Combine(dir, "a.dat"))
                   Assert.Equal(Ui.Sample(700, 1), ReadBack(carrier, "a.dat"))
               End Sub)
    End Sub

    <Fact>
    Public Sub HidingFilesRefusesWhatItCannotHide()
        Ui.Run(Sub()
                   Ui.StartVeil()
                   Dim v As Global.Veil.Veil = Ui.Forms.Veil
                   Dim dir As String = Ui.NewFolder()
                   Dim carrier As String = Path.Combine(dir, "carrier.jpg")
                   File.WriteAllBytes(carrier, Ui.Sample(100, 0))
                   Dim files() As String = {"a.dat", "b.dat", "c.dat", "notes.txt"}.Select(Function(f) Path.Combine(dir, f)).ToArray
                   For Each f As String In files
                       File.WriteAllBytes(f, Ui.Sample(500, 9))
                   Next
                   Ui.PickFile = files(3)
                   v.btnBrowse2.PerformClick()
                   Assert.Equal("Error: Files can't hide in a TXT file!", Ui.Messages.Last)
                   HideFiles("")
                   Assert.Equal({"Error: Please select a file to hide!", "Error: Please select a file to carry hidden files!"}, Ui.Messages.Skip(2))
                   ' A missing file and the carrier itself leave the list; the rest is hidden.
                   HideFiles(carrier, Path.Combine(dir, "missing.dat"), carrier, files(0))
                   Assert.Equal({"Error: " & Path.Combine(dir, "missing.dat") & " is not existed!", "Error: A file cannot hide in it self!"}, Ui.Messages.Skip(4).Take(2))
                   Assert.Equal({files(0)}, v.lstFile.Items.Cast(Of String))
                   Dim hidden() As Byte = File.ReadAllBytes(carrier)
                   Assert.DoesNotContain("carrier.jpg", Text.Encoding.Default.GetString(hidden))
                   ' A name that the carrier already holds, and a cancelled password: nothing is
                   ' hidden, and the listed file stays.
                   File.WriteAllBytes(files(0), Ui.Sample(500, 9))
                   HideFiles(carrier, files(0))
                   Assert.Contains("Error: " & files(0) & " is already existed in " & carrier, Ui.Messages)
                   Ui.Password = Nothing
                   HideFiles(carrier, files(1))
                   Ui.Password = "secret"
                   Assert.Equal(hidden, File.ReadAllBytes(carrier))
                   Assert.Equal(Ui.Sample(500, 9), File.ReadAllBytes(files(0)))
                   Assert.Equal(Ui.Sample(500, 9), File.ReadAllBytes(files(1)))
                   ' With one hide left, only the file hidden is deleted.
                   Ui.SetAllowance("   ", " ")
                   HideFiles(carrier, files(1), files(2))
                   Assert.Contains(": No more hidding left!", Ui.Messages)
                   Assert.False(File.Exists(files(1)))
                   Assert.True(File.Exists(files(2)))
               End Sub)
    End Sub

    <Fact>
    Public Sub HidingAFolderRefusesSubFoldersAndACarrierInsideIt()
        Ui.Run(Sub()
                   Ui.StartVeil()
                   Dim folder As String = Ui.NewFolder()
                   File.WriteAllBytes(Path.Combine(folder, "carrier.jpg"), Ui.Sample(100, 0))
                   HideFolder(Path.Combine(folder, "carrier.jpg"), folder)
                   Directory.CreateDirectory(Path.Combine(folder, "sub"))
                   HideFolder(Path.Combine(Ui.NewFolder(), "other.jpg"), folder)
                   Assert.Equal({"Error: A folder cannot hide in a file that same directory as the folder", "Error: Sorry, the folder cannot contains sub-folder."}, Ui.Messages.Skip(1))
                   Assert.Equal(Ui.Sample(100, 0), File.ReadAllBytes(Path.Combine(folder, "carrier.jpg")))
               End Sub)
    End Sub
End Class

Public Class FileEncTests
    <Fact>
    Public Sub EncryptThenDecryptGivesTheBytesBackAndRemovesEachInput()
        Ui.Run(Sub()
                   Dim dir As String = Ui.NewFolder()
                   Dim plain As String = Path.Combine(dir, "a.dat")
                   File.WriteAllBytes(plain, Ui.Sample(70000, 7))
                   FileEnc.blFail = False
                   FileEnc.Eod(plain, plain & ".veil", FileEnc.CreateKey("pw"), FileEnc.CreateIV("pw"), FileEnc.CryptoAction.ActionEncrypt)
                   Assert.False(File.Exists(plain))
                   Assert.NotEqual(Ui.Sample(70000, 7).Take(100), File.ReadAllBytes(plain & ".veil").Take(100))
                   FileEnc.Eod(plain & ".veil", plain, FileEnc.CreateKey("pw"), FileEnc.CreateIV("pw"), FileEnc.CryptoAction.ActionDecrypt)
                   Assert.False(File.Exists(plain & ".veil"))
                   Assert.Equal(Ui.Sample(70000, 7), File.ReadAllBytes(plain))
                   Assert.False(FileEnc.blFail)
               End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordSetsFailRemovesTheOutputAndKeepsTheInput()
        Ui.Run(Sub()
                   Dim dir As String = Ui.NewFolder()
                   Dim plain As String = Path.Combine(dir, "a.dat")
                   File.WriteAllBytes(plain, Ui.Sample(5000, 1))
                   FileEnc.blFail = False
                   FileEnc.Eod(plain, plain & ".veil", FileEnc.CreateKey("right"), FileEnc.CreateIV("right"), FileEnc.CryptoAction.ActionEncrypt)
                   FileEnc.Eod(plain & ".veil", plain, FileEnc.CreateKey("wrong"), FileEnc.CreateIV("wrong"), FileEnc.CryptoAction.ActionDecrypt)
                   Assert.True(FileEnc.blFail)
                   Assert.False(File.Exists(plain))
                   Assert.True(File.Exists(plain & ".veil"))
                   Assert.Equal({"Error: The password is wrong!"}, Ui.Messages)
               End Sub)
    End Sub
End Class

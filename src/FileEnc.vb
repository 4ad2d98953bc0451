''' <summary>
''' Encrypts and decrypts whole files with AES. The key and IV are derived from the password, so
''' the same password always opens what it closed.
''' </summary>
Module FileEnc
    Public blFail As Boolean

    Public Enum CryptoAction
        ActionEncrypt
        ActionDecrypt
    End Enum

    Private ReadOnly bytSalt() As Byte = System.Text.Encoding.ASCII.GetBytes("Veil.FileEnc")

    Public Function CreateKey(ByVal strPassword As String) As Byte()
        Return New Rfc2898DeriveBytes(strPassword, bytSalt, 1000).GetBytes(32)
    End Function

    Public Function CreateIV(ByVal strPassword As String) As Byte()
        ' The IV is the next 16 bytes of the same derivation, after the 32 of the key.
        Dim kdf As New Rfc2898DeriveBytes(strPassword, bytSalt, 1000)
        kdf.GetBytes(32)
        Return kdf.GetBytes(16)
    End Function

    ''' <summary>
    ''' Encrypts or decrypts strInputFile into strOutputFile and deletes strInputFile once done.
    ''' blFail reports this call alone: it is cleared as the call starts, and a decryption that fails
    ''' (a wrong password) sets it, removes the partial output and leaves the input to the caller.
    ''' </summary>
    Public Sub Eod(ByVal strInputFile As String, ByVal strOutputFile As String, ByVal bytKey() As Byte, ByVal bytIV() As Byte, ByVal Direction As CryptoAction)
        blFail = False
        Try
            Using cspAes As New RijndaelManaged(), fsInput As New FileStream(strInputFile, FileMode.Open, FileAccess.Read), fsOutput As New FileStream(strOutputFile, FileMode.Create, FileAccess.Write)
                Dim transform As ICryptoTransform = If(Direction = CryptoAction.ActionEncrypt, cspAes.CreateEncryptor(bytKey, bytIV), cspAes.CreateDecryptor(bytKey, bytIV))
                Using csCrypt As New CryptoStream(fsOutput, transform, CryptoStreamMode.Write)
                    fsInput.CopyTo(csCrypt)
                End Using
            End Using
            File.Delete(strInputFile)
        Catch ex As CryptographicException
            blFail = True
            File.Delete(strOutputFile)
            MessageBox.Show("The password is wrong!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Module

''' <summary>
''' Reads and writes string values in the registry. Mono's registry, a file store, loses a string
''' of spaces once it is read back from its file, so there the string is kept as its UTF-16 bytes,
''' the bytes that Windows keeps for a string value.
''' </summary>
Module ModReg
    Private ReadOnly blMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    ''' <summary>
    ''' Returns the string value, or "" when the key or the value is missing.
    ''' </summary>
    Public Function RegValue(ByVal Hive As RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        Using objSubKey As RegistryKey = RegistryKey.OpenBaseKey(Hive, RegistryView.Default).OpenSubKey(Key)
            If objSubKey Is Nothing Then
                Return ""
            End If
            Dim objValue As Object = objSubKey.GetValue(ValueName, "")
            If TypeOf objValue Is Byte() Then
                Return System.Text.Encoding.Unicode.GetString(CType(objValue, Byte()))
            End If
            Return CStr(objValue)
        End Using
    End Function

    ''' <summary>
    ''' Writes the string value, creating the key when needed.
    ''' </summary>
    Public Function SetRegValue(ByVal Hive As RegistryHive, ByVal Key As String, ByVal ValueName As String, ByVal Value As String, Optional ByRef ErrInfo As String = "") As Boolean
        Using objSubKey As RegistryKey = RegistryKey.OpenBaseKey(Hive, RegistryView.Default).CreateSubKey(Key)
            If blMono Then
                objSubKey.SetValue(ValueName, System.Text.Encoding.Unicode.GetBytes(Value), RegistryValueKind.Binary)
            Else
                objSubKey.SetValue(ValueName, Value)
            End If
        End Using
        Return True
    End Function
End Module

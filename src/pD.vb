''' <summary>
''' Asks for the password that Progress's workers hide and extract with.
''' </summary>
Public Class pD
    Public Sub allclear()
        TextBox1.Clear()
    End Sub
End Class

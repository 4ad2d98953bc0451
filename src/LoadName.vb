''' <summary>
''' Lists what the carrier HI holds (bgl), or first removes from it the ranges in lstIndex and
''' lstELength and then lists it again (bgr). Veil's lists are filled on the UI thread.
''' </summary>
Public Class LoadName
    Public HI As String
    Public blMsg As Boolean = True
    Public lstIndex As New ListBox
    Public lstELength As New ListBox

    Private Sub bgl_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgl.DoWork
        e.Result = ReadEntries(File.ReadAllBytes(HI))
    End Sub

    ''' <summary>
    ''' Removes the ranges from the highest down, so that one removal does not shift another, and
    ''' rewrites the carrier.
    ''' </summary>
    Private Sub bgr_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgr.DoWork
        Dim hBytes As New List(Of Byte)(File.ReadAllBytes(HI))
        Dim ranges As New List(Of Integer())
        For i As Integer = 0 To lstIndex.Items.Count - 1
            ranges.Add(New Integer() {CInt(lstIndex.Items(i)), CInt(lstELength.Items(i))})
        Next
        ranges.Sort(Function(a, b) b(0).CompareTo(a(0)))
        For Each range As Integer() In ranges
            hBytes.RemoveRange(range(0), range(1) - range(0))
        Next
        Dim carrier() As Byte = hBytes.ToArray
        File.WriteAllBytes(HI, carrier)
        e.Result = ReadEntries(carrier)
    End Sub

    ''' <summary>
    ''' Each entry, in the order in which it stands in the carrier: its name (a file's without
    ''' ".veil"), its bytes (a file's encrypted bytes, a folder's segment of files) and its whole
    ''' text from the first marker to the last. The carrier is read one character a byte, so that the
    ''' bytes come back unchanged whatever the default code page; names are written with
    ''' Encoding.Default.
    ''' </summary>
    Private Function ReadEntries(ByVal hBytes() As Byte) As List(Of Object())
        Dim s As String = System.Text.Encoding.GetEncoding(28591).GetString(hBytes)
        Dim entries As New List(Of Object())
        Dim p As Integer = 0
        Do
            Dim f As Integer = s.IndexOf("!@#$|+_-=\", p, StringComparison.Ordinal)
            Dim d As Integer = s.IndexOf(")+^(&*$#!@", p, StringComparison.Ordinal)
            If f < 0 And d < 0 Then
                Exit Do
            End If
            Dim blFile As Boolean = d < 0 OrElse (f > -1 AndAlso f < d)
            Dim first As Integer = If(blFile, f, d)
            Dim last As Integer = s.IndexOf(If(blFile, "@$^*+_|\-=", "$%@^&*!)(^"), first, StringComparison.Ordinal)
            If last < 0 Then
                Exit Do
            End If
            Dim mid As Integer = s.LastIndexOf(If(blFile, "%^&*_+|-=\", "+$@#^&*$(%"), last, StringComparison.Ordinal)
            Dim name As String = s.Substring(mid + 10, last - mid - 10)
            Dim body As String = s.Substring(first + 10 + name.Length, mid - first - 10 - name.Length)
            entries.Add(New Object() {System.Text.Encoding.Default.GetString(System.Text.Encoding.GetEncoding(28591).GetBytes(If(blFile, name.Remove(name.Length - 5), name))), System.Text.Encoding.GetEncoding(28591).GetBytes(body), s.Substring(first, last + 10 - first)})
            p = last + 10
        Loop
        Return entries
    End Function

    Private Sub Loaded(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgl.RunWorkerCompleted, bgr.RunWorkerCompleted
        lstIndex.Items.Clear()
        lstELength.Items.Clear()
        ' Folders set aside by Veil.Timer2 are extracted next by Timer5, through lstF's indices,
        ' so Veil's lists stay as they are until Timer5's own end loads them again.
        If sender Is bgr AndAlso Veil.IsAllExtractPending Then
            Veil.IsAllExtractPending = False
            Veil.Timer5.Enabled = True
            Me.Close()
            Exit Sub
        End If
        Veil.lstEFile.Items.Clear()
        Veil.lstBytes.Items.Clear()
        Veil.lstText.Items.Clear()
        For Each entry As Object() In CType(e.Result, List(Of Object()))
            Veil.lstEFile.Items.Add(entry(0))
            Veil.lstBytes.Items.Add(entry(1))
            Veil.lstText.Items.Add(entry(2))
        Next
        Veil.Enabled = True
        bg.Enabled = True
        Veil.BringToFront()
        Me.Close()
        If blMsg Then
            MessageBox.Show(Veil.lstEFile.Items.Count & " hidden files and folders found.", "Loaded", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class

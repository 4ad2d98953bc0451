''' <summary>
''' The backdrop that Veil sits on. Its two tabs, above the area Veil covers, switch Veil between
''' the Hide and Extract pages; PictureBox1 and PictureBox2 hold the skins of those pages.
''' </summary>
Public Class bg
    ''' <summary>True while the Hide page is up.</summary>
    Public pb As Boolean = True

    ''' <summary>
    ''' Paints the backdrop with image at alpha, from 0 (clear) to 255 (opaque).
    ''' </summary>
    Public Sub SelectBitmap(ByVal image As Image, ByVal alpha As Integer)
        BackgroundImage = image
        Opacity = alpha / 255
    End Sub

    Private Sub Tab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHide.Click, lblExtract.Click
        pb = sender Is lblHide
        Veil.pHide.Visible = pb
        Veil.pExtract.Visible = Not pb
        SelectBitmap(If(pb, PictureBox1.Image, PictureBox2.Image), 255)
    End Sub
End Class

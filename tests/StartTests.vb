Public Class StartTests
    <Fact>
    Public Sub StartRefusesWithoutAllowanceAndShowsTheCountsWithOne()
        Ui.Run(Sub()
                   Ui.SetAllowance("", "")
                   Ui.Forms.Veil.Show()
                   Ui.WaitFor(Function() Not Ui.Forms.Veil.Visible)
                   Assert.Equal({"No more function left: To get a full version of Veil, Please visit http://www.vendor.example, thanks for using Veil."}, Ui.Messages)
               End Sub)
        Ui.Run(Sub()
                   Ui.StartVeil()
                   Assert.Equal({": 3 Hiding left,3 Extraction left."}, Ui.Messages)
                   Assert.False(Ui.Forms.Veil.IsDisposed)
               End Sub)
    End Sub
End Class

Public Class TrialTests
    <Fact>
    Public Sub EachHideAndExtractionStepsTheAllowanceDownToZero()
        Ui.Run(Sub()
                   Ui.SetAllowance(" ", " ")
                   Dim hides As New List(Of Integer) From {Global.Veil.Veil.ReadRegH()}
                   Dim extractions As New List(Of Integer) From {Global.Veil.Veil.ReadRegE()}
                   For i As Integer = 1 To 4
                       Global.Veil.Veil.WriteRegH()
                       hides.Add(Global.Veil.Veil.ReadRegH())
                       Global.Veil.Veil.WriteRegE()
                       extractions.Add(Global.Veil.Veil.ReadRegE())
                   Next
                   Assert.Equal({3, 2, 1, 0, 0}, hides)
                   Assert.Equal({3, 2, 1, 0, 0}, extractions)
               End Sub)
    End Sub
End Class

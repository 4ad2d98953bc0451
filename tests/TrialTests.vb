Public Class TrialTests
    <Fact>
    Public Sub EachHideAndExtractionStepsTheAllowanceDownToZero()
        Ui.Run(Sub()
                   Ui.SetAllowance(" ", " ")
                   Dim v As New Global.Veil.Veil
                   Dim hides As New List(Of Integer) From {v.ReadRegH()}
                   Dim extractions As New List(Of Integer) From {v.ReadRegE()}
                   For i As Integer = 1 To 4
                       v.WriteRegH()
                       hides.Add(v.ReadRegH())
                       v.WriteRegE()
                       extractions.Add(v.ReadRegE())
                   Next
                   Assert.Equal({3, 2, 1, 0, 0}, hides)
                   Assert.Equal({3, 2, 1, 0, 0}, extractions)
               End Sub)
    End Sub
End Class

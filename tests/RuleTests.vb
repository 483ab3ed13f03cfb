''' <summary>The rules that the drawing jobs rest on, where no job test takes them.</summary>
Public Class RuleTests
    <Fact>
    Public Sub LayerGroupDigitChoosesTheScale()
        Const Scales As String = "-s ""10 20 30 40 50 60 70 80 90 100 110 120 130 140 150 160"""
        ' The digit picks one of the 16 scales counting from 0, so 3 gives the fourth, 40, and A
        ' (ten) gives the eleventh, 110.
        For Each group In {New With {.Digit = "3", .Scale = 40}, New With {.Digit = "A", .Scale = 110}}
            Dim run As New Jw("-g " & group.Digit & " " & Scales & " " & JobTests.Triangle)
            run.Click(Jw.DrawAt)
            run.Finish()
            run.AssertCloud(JobTests.Triangle, True, 4, 1.6, group.Scale, False)
        Next
    End Sub

    <Fact>
    Public Sub RepeatedFirstPointIsDroppedAndArcsJoinInEveryDirection()
        Const Diamond As String = "0,0 600,-300 1200,0 600,300"
        ' The picked points end on the first point again, yet the arcs must match the diamond
        ' closed only once, its four sides running in four directions.
        Dim run As New Jw(Diamond & " 0,0")
        run.Click(Jw.DrawAt)
        run.Finish()
        run.AssertCloud(Diamond, True, 4, 1.6, 100, False)
    End Sub
End Class

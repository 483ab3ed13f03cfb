<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub ExitWithoutDrawingLeavesTheInputAndSavesTheFolder()
        Dim run As New Jw("0,0 1000,0 1000,500")
        run.Click(Jw.ExitAt)
        Assert.Contains("nothing is drawn", run.Finish())
        Assert.Equal(run.Lines("JWC_TEMP_Copy.txt"), run.Lines("JWC_TEMP.txt"))
        Assert.Contains("""パス=" & run.Dir & """", run.Lines("諸条件.DAT"))
    End Sub
End Class

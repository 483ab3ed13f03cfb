Public Class SlipTests
    Private Shared Sub AssertRadius(ByVal radius As Double, ByVal run As Jw)
        Dim arcs = run.Arcs()
        Assert.NotEmpty(arcs)
        Assert.All(arcs, Sub(a) Assert.Equal(radius, a(2), 1))
    End Sub

    <Fact>
    Public Sub ResetWorksAgainOnTheNextStart()
        Dim folder = Jw.NewFolder()
        Dim first As New Jw(folder, "0,0 1000,0")
        first.Click(Jw.ResetAt)
        first.Click(Jw.DrawAt)
        first.Finish()
        Jw.Edit(folder, "雲の条件.DAT", "雲ピッチ3=4", "雲ピッチ3=5")
        Dim second As New Jw(folder, "0,0 1000,0")
        second.Click(Jw.ResetAt)
        Assert.Equal(JobTests.Presets, second.Boxes())
        second.Click(Jw.DrawAt)
        second.Finish()
        ' Row 3 of the original: pitch 4, depth 1.6, at scale 100.
        AssertRadius(205, second)
        Assert.Equal(File.ReadAllLines(Path.Combine(folder, "雲の条件（原本）.dat")), second.Lines("雲の条件.DAT"))
    End Sub

    <Fact>
    Public Sub RejectedPitchAndDepthAreNotDrawn()
        Dim run As New Jw("0,0 1000,0 1000,500")
        run.ChooseRow(5)
        run.TypeInto(5, False, "5 0 Return")
        run.TypeInto(5, True, "0 period 5 Return")
        run.Click(Jw.DrawAt)
        run.Finish()
        ' Row 5 as stored: pitch 8, depth 3.2.
        AssertRadius(410, run)
    End Sub

    <Fact>
    Public Sub ChangedFolderDrawsAndSavesRowThree()
        Dim folder = Jw.NewFolder()
        Jw.Edit(folder, "諸条件.DAT", "選択段=3", "選択段=5")
        Jw.Edit(folder, "雲の条件.DAT", "雲ピッチ5=8", "雲ピッチ5=20")
        Dim run As New Jw(folder, "0,0 1000,0 1000,500")
        run.Click(Jw.DrawAt)
        run.Finish()
        AssertRadius(205, run)
        Assert.Contains("""選択段=3""", run.Lines("諸条件.DAT"))
    End Sub
End Class

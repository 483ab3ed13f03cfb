''' <summary>The slips of the second and eighth issues, each run as it was seen; the reset test is also 規定値に戻す's job test.</summary>
Public Class SlipTests
    <Fact>
    Public Sub ResetWorksAgainOnTheNextStart()
        Dim folder = Jw.NewFolder()
        Dim first As New Jw(folder, JobTests.Triangle)
        first.Click(Jw.ResetAt)
        first.Click(Jw.DrawAt)
        first.Finish()
        Jw.Edit(folder, "雲の条件.DAT", "雲ピッチ3=4", "雲ピッチ3=5")
        Dim second As New Jw(folder, JobTests.Triangle)
        second.Click(Jw.ResetAt)
        Assert.Equal(JobTests.Presets, second.Boxes())
        second.Click(Jw.DrawAt)
        second.Finish()
        ' Row 3 of the original: pitch 4, depth 1.6.
        second.AssertCloud(JobTests.Triangle, True, 4, 1.6, 100, False)
        Assert.Equal(File.ReadAllLines(Path.Combine(folder, "雲の条件（原本）.dat")), second.Lines("雲の条件.DAT"))
    End Sub

    <Fact>
    Public Sub OnlyTheChosenRowsStoredValuesAreDrawn()
        Dim run As New Jw(JobTests.Triangle)
        run.ChooseRow(5)
        ' Rejected: out of range, then unreadable (two points, an empty box).
        run.TypeInto(5, False, "5 0 Return")
        run.TypeInto(5, True, "0 period 5 Return")
        run.TypeInto(5, False, "1 period period 2 Return")
        run.TypeInto(5, True, "Return")
        ' Values of other rows, one accepted and one rejected.
        run.TypeInto(1, False, "3 Return")
        run.TypeInto(2, True, "2 0 Return")
        run.Click(Jw.DrawAt)
        run.Finish()
        ' Row 5 as stored: pitch 8, depth 3.2.
        run.AssertCloud(JobTests.Triangle, True, 8, 3.2, 100, False)
    End Sub

    <Fact>
    Public Sub ChangedFolderDrawsAndSavesRowThree()
        Dim folder = Jw.NewFolder()
        Jw.Edit(folder, "諸条件.DAT", "選択段=3", "選択段=5")
        Jw.Edit(folder, "雲の条件.DAT", "雲ピッチ5=8", "雲ピッチ5=20")
        Dim run As New Jw(folder, JobTests.Triangle)
        run.Click(Jw.DrawAt)
        run.Finish()
        run.AssertCloud(JobTests.Triangle, True, 4, 1.6, 100, False)
        Assert.Contains("""選択段=3""", run.Lines("諸条件.DAT"))
    End Sub
End Class

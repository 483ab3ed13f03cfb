<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test a job of the window, each through the program as JW_CAD's stand-in starts it.</summary>
Public Class JobTests
    ''' <summary>
    ''' The 14 boxes in the order Jw.Boxes reads them: the pitches of rows 1 to 7, then their
    ''' depths. Row 3 is pitch "4" at index 2 with depth "1.6" at index 9, and row 6 is "10" at
    ''' index 5 with "4" at index 12.
    ''' </summary>
    Public Shared ReadOnly Presets As String() = {"2", "3", "4", "6", "8", "10", "15", "0.8", "1.2", "1.6", "2.4", "3.2", "4", "6"}
    ''' <summary>
    ''' With pitch 4 at scale 100, a step is 400. The sides 1000, 500 and about 1118 take 3, 2 and 3
    ''' steps, so a closed cloud has 8 arcs.
    ''' </summary>
    Public Const Triangle As String = "0,0 1000,0 1000,500"

    <Fact>
    Public Sub StartShowsAndUsesTheStoredConditions()
        Dim run As New Jw(Jw.StoredFolder(50, 60, 6, "比例", "開く"), Triangle)
        ' Geometry starts with X, then Y, so the stored left value 60 comes before the top value
        ' 50.
        Assert.Equal({60, 50}, run.Geometry.Take(2))
        Assert.Equal(Presets, run.Boxes())
        run.Click(Jw.InfoTabAt)
        ' Carriage returns are dropped on both sides because TextAt strips them from the clipboard
        ' text.
        Assert.Equal(File.ReadAllText(Path.Combine(run.Dir, "著作権など.dat")).Replace(vbCr, "").Trim(), run.TextAt(168, 40).Trim())
        run.Click(Jw.DrawAt)
        run.Finish()
        ' Row 6: pitch 10, depth 4; 比例 and open.
        run.AssertCloud(Triangle, False, 10, 4, 100, True)
    End Sub

    <Fact>
    Public Sub EditedValuesInRangeAreKeptAndSaved()
        ' Forty more comment lines, kept since the folder is the stored one: the file has more than 51 lines.
        Dim folder = Jw.StoredFolder(100, 100, 3, "一定", "閉る")
        Jw.Edit(folder, "雲の条件.DAT", """;雲の条件", String.Concat(Enumerable.Repeat(""";""" & vbCrLf, 40)) & """;雲の条件")
        Dim run As New Jw(folder, Triangle)
        ' TypeInto first clears the box with End and five BackSpaces, and the letter a is not
        ' kept, so row 1's pitch becomes 32.
        run.TypeInto(1, False, "3 a 2 Return")
        run.TypeInto(2, False, "1 Return")
        run.TypeInto(3, True, "0 period 5 5 Return")
        ' A depth of 16.5 is refused, so row 4 keeps its depth of 2.4.
        run.TypeInto(4, True, "1 6 period 5 Return")
        Dim boxes = run.Boxes()
        ' Indexes 0 and 1 are the pitches of rows 1 and 2; indexes 9 and 10 are the depths of rows
        ' 3 and 4.
        Assert.Equal({"32", "3", "0.55", "2.4"}, {boxes(0), boxes(1), boxes(9), boxes(10)})
        run.Click(Jw.ExitAt)
        run.Finish()
        Dim saved = run.Lines("雲の条件.DAT")
        For Each line In {"雲ピッチ1=32", "雲ピッチ2=3", "雲深さ3=0.55", "雲深さ4=2.4"}
            Assert.Contains("""" & line & """", saved)
        Next
    End Sub

    <Fact>
    Public Sub ChosenRowDrawsAndIsSaved()
        Dim run As New Jw("0,0 3000,0")
        run.ChooseRow(7)
        run.Click(Jw.DrawAt)
        run.Finish()
        ' The new folder's modes are closed and 一定. The side of 3000 at step 1500 takes 2 steps
        ' out and 2 back, so there are 4 arcs.
        run.AssertCloud("0,0 3000,0", True, 15, 6, 100, False)
        Assert.Contains("""選択段=7""", run.Lines("諸条件.DAT"))
    End Sub

    ''' <summary>Two starts in one folder, each clicking the check box once, then drawing: the first from the modes of a new folder (一定, 閉る), the second from what the first saved.</summary>
    Private Shared Sub ToggleTwice(ByVal at As Drawing.Point, ByVal key As String, ByVal modes As String(), ByVal check As Action(Of Jw, Integer))
        Dim folder = Jw.NewFolder()
        ' The second pass reuses the folder, so it starts from the modes the first pass saved.
        For i = 0 To 1
            Dim run As New Jw(folder, Triangle)
            run.Click(Jw.AssistTabAt)
            run.Click(at)
            run.Click(Jw.DrawAt)
            run.Finish()
            check(run, i)
            Assert.Contains("""" & key & "=" & modes(i) & """", run.Lines("諸条件.DAT"))
        Next
    End Sub

    <Fact>
    Public Sub ConstantRadiusTurnsOffAndOn()
        ' The first click turns 一定 into 比例, so only the first pass has radii proportional to their
        ' chords.
        ToggleTwice(Jw.ConstantRadiusAt, "半径", {"比例", "一定"}, Sub(run, i) run.AssertCloud(Triangle, True, 4, 1.6, 100, i = 0))
    End Sub

    <Fact>
    Public Sub ClosedCloudTurnsOffAndOn()
        ToggleTwice(Jw.ClosedCloudAt, "雲の形状", {"開く", "閉る"}, Sub(run, i) run.AssertCloud(Triangle, i = 1, 4, 1.6, 100, False))
    End Sub

    <Fact>
    Public Sub DrawWritesTheArcsAfterTheInputButNotForATooDeepCloud()
        Dim run As New Jw(Triangle)
        ' 1.99 is over 49.5% of row 3's pitch 4: a message, the proposal 1.9 in the box, nothing written.
        run.TypeInto(3, True, "1 period 9 9 Return")
        run.Click(Jw.DrawAt)
        Jw.AnswerMessage()
        Assert.Equal("hq", run.Lines("JWC_TEMP.txt")(0))
        ' Row 3's depth box is at 27 + 40 × 3 = 147 across and 60 down on the page.
        Assert.Equal("1.9", run.TextAt(147, 60))
        Jw.X("key Return")
        run.Click(Jw.DrawAt)
        Assert.Contains("JW_CAD draws", run.Finish())
        Dim input = run.Lines("JWC_TEMP_Copy.txt"), output = run.Lines("JWC_TEMP.txt")
        Assert.Equal(input, run.Lines("JWC_TEMP_前.txt"))
        Assert.Equal(input.Skip(1), output.Take(input.Length - 1))
        ' The count is the output lines after the copied input, L − (n − 1), minus the three
        ' closing lines, which gives L − n − 2.
        Assert.All(output.Skip(input.Length - 1).Take(output.Length - input.Length - 2), Sub(l) Assert.StartsWith("ci ", l))
        Assert.Equal({"cn0", "cn", "h#---"}, output.Skip(output.Length - 3).Select(Function(l) l.Split(" "c)(0)))
        run.AssertCloud(Triangle, True, 4, 1.9, 100, False)
    End Sub

    <Fact>
    Public Sub ReverseDrawsThePointsTheOtherWayRound()
        Dim run As New Jw(Triangle)
        run.Click(Jw.ReverseAt)
        run.Finish()
        ' The same closed cloud is drawn from the points in reverse order, and each arc still
        ' bulges to the right of its reversed way.
        run.AssertCloud("1000,500 1000,0 0,0", True, 4, 1.6, 100, False)
    End Sub

    <Fact>
    Public Sub PreviousPointsAreDrawnAndKept()
        Dim folder = Jw.NewFolder()
        Dim first As New Jw(folder, Triangle)
        ' No drawing before in this folder, so nothing to use: the button does nothing.
        first.Click(Jw.AssistTabAt)
        first.Click(Jw.UsePreviousAt)
        first.Click(Jw.DrawAt)
        first.Finish()
        ' These are the points the first run kept, which are the triangle's.
        Dim previous = first.Lines("JWC_TEMP_前.txt")
        Dim second As New Jw(folder, "0,0 500,500")
        second.Click(Jw.AssistTabAt)
        second.Click(Jw.UsePreviousAt)
        second.Click(Jw.DrawAt)
        second.Finish()
        ' The second run draws the kept triangle instead of its own two points.
        second.AssertCloud(Triangle, True, 4, 1.6, 100, False)
        Assert.Equal(previous, second.Lines("JWC_TEMP_前.txt"))
    End Sub

    <Fact>
    Public Sub ExitWithoutDrawingLeavesTheInputAndSavesTheFolder()
        Dim run As New Jw(Triangle)
        run.Click(Jw.ExitAt)
        Assert.Contains("nothing is drawn", run.Finish())
        Assert.Equal(run.Lines("JWC_TEMP_Copy.txt"), run.Lines("JWC_TEMP.txt"))
        Assert.Contains("""パス=" & run.Dir & """", run.Lines("諸条件.DAT"))
    End Sub
End Class

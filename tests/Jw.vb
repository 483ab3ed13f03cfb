''' <summary>
''' Runs the built program as JW_CAD does, through the stand-in stubs/jw_cad.sh, in a folder of its
''' own, and works its window on the X display with xdotool as a user would.
''' </summary>
Public Class Jw
    Public Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Public ReadOnly Dir As String
    ''' <summary>The window's place and size: X, Y, width, height.</summary>
    Public ReadOnly Geometry As Integer()
    Private ReadOnly Stand As Process
    Private ReadOnly Output As Threading.Tasks.Task(Of String)
    Private ReadOnly Window As String
    Private ReadOnly Scale As Double

    ' Places of the form, in the designer's units: the buttons below the tabs, the tab headers, and
    ' on the 作図補助 page the two check boxes and 直前の配置点データを使う.
    Public Shared ReadOnly ResetAt As New Drawing.Point(51, 144)
    Public Shared ReadOnly ExitAt As New Drawing.Point(155, 144)
    Public Shared ReadOnly ReverseAt As New Drawing.Point(229, 144)
    Public Shared ReadOnly DrawAt As New Drawing.Point(303, 144)
    Public Shared ReadOnly AssistTabAt As New Drawing.Point(83, 28)
    Public Shared ReadOnly InfoTabAt As New Drawing.Point(138, 28)
    Public Shared ReadOnly ConstantRadiusAt As New Drawing.Point(26, 93)
    Public Shared ReadOnly ClosedCloudAt As New Drawing.Point(26, 108)
    Public Shared ReadOnly UsePreviousAt As New Drawing.Point(162, 99)

    Private Shared Function FindRoot(ByVal folder As String) As String
        Do Until Directory.Exists(Path.Combine(folder, "stubs"))
            folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
        Loop
        Return folder
    End Function

    ''' <summary>A fresh folder holding the built program and the data files as shipped.</summary>
    Public Shared Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim built = Path.Combine(Root, "src", "bin", New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory).Parent.Name, "net48")
        Dim program = Directory.GetFiles(built).Where(Function(n) Not n.ToLower().EndsWith(".dat"))
        For Each f In program.Concat(Directory.GetFiles(Path.Combine(Root, "src")).Where(Function(n) n.ToLower().EndsWith(".dat")))
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)))
        Next
        Return folder
    End Function

    ''' <summary>A fresh folder whose 諸条件.DAT holds these values and the folder itself, so that they are used.</summary>
    Public Shared Function StoredFolder(ByVal top As Integer, ByVal left As Integer, ByVal row As Integer, ByVal radius As String, ByVal shape As String) As String
        Dim folder = NewFolder()
        Dim values = {top.ToString(), left.ToString(), row.ToString(), radius, shape, folder}
        Dim lines = File.ReadAllLines(Path.Combine(folder, "諸条件.DAT"))
        For i = 1 To 6
            lines(i) = lines(i).Substring(0, lines(i).IndexOf("=") + 1) & values(i - 1) & """"
        Next
        File.WriteAllLines(Path.Combine(folder, "諸条件.DAT"), lines)
        Return folder
    End Function

    ''' <summary>Replaces a text in a data file of the folder, before the program starts.</summary>
    Public Shared Sub Edit(ByVal folder As String, ByVal name As String, ByVal text As String, ByVal replacement As String)
        Dim file = Path.Combine(folder, name)
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace(text, replacement))
    End Sub

    ''' <summary>Starts the stand-in in the folder with its arguments (points, -g, -s) and waits for the window.</summary>
    Public Sub New(ByVal folder As String, ByVal arguments As String)
        Dir = folder
        ' A program that a failed test left open would take the clicks.
        X("search --name !! windowkill")
        Dim info As New ProcessStartInfo("bash", """" & Path.Combine(Root, "stubs", "jw_cad.sh") & """ -d """ & folder & """ " & arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Stand = Process.Start(info)
        Output = Stand.StandardOutput.ReadToEndAsync()
        ' The title holds "!!"; Mono names its controls' windows after their texts too.
        Window = X("search --sync --name !!").Split(CChar(vbLf))(0)
        Geometry = X("getwindowgeometry --shell " & Window).Split(CChar(vbLf)).Skip(1).Take(4).Select(Function(l) CInt(l.Split("="c)(1))).ToArray()
        Scale = Geometry(2) / 355
    End Sub

    Public Sub New(ByVal arguments As String)
        Me.New(NewFolder(), arguments)
    End Sub

    Public Shared Function Run(ByVal command As String) As String
        Dim info As New ProcessStartInfo("timeout", "30 " & command)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using p = Process.Start(info)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text.Trim()
        End Using
    End Function

    Public Shared Function X(ByVal arguments As String) As String
        Return Run("xdotool " & arguments)
    End Function

    ''' <summary>Clicks at a place of the form, in the designer's units.</summary>
    Public Sub Click(ByVal at As Drawing.Point)
        X("mousemove --window " & Window & " " & CInt(at.X * Scale) & " " & CInt(at.Y * Scale) & " click 1")
        ' Mono sends keys and clicks that come too soon after a click to the control and the tab page
        ' from before it, and takes two quick clicks at one place of two controls for a double click.
        Threading.Thread.Sleep(600)
    End Sub

    ''' <summary>Clicks at a place of a tab page; Mono draws the pages' tops a little higher than the designer.</summary>
    Public Sub ClickPage(ByVal left As Integer, ByVal top As Integer)
        Click(New Drawing.Point(11 + left, 36 + top))
    End Sub

    ''' <summary>Row 1 to 7: its radio button.</summary>
    Public Sub ChooseRow(ByVal row As Integer)
        ClickPage(21 + 40 * row, 18)
    End Sub

    ''' <summary>Clicks the pitch or depth box of the row, clears it and presses the keys (xdotool key names).</summary>
    Public Sub TypeInto(ByVal row As Integer, ByVal depth As Boolean, ByVal keys As String)
        ClickPage(27 + 40 * row, If(depth, 60, 38))
        X("key End BackSpace BackSpace BackSpace BackSpace BackSpace " & keys)
    End Sub

    ''' <summary>The text of the text box at a place of the page, copied through the clipboard.</summary>
    Public Function TextAt(ByVal left As Integer, ByVal top As Integer) As String
        Run("bash -c ""echo - | xclip -selection clipboard >/dev/null""")
        ClickPage(left, top)
        X("key ctrl+Home ctrl+shift+End ctrl+c")
        ' Waits until the program has put the text on the clipboard.
        Dim text = "-"
        For i = 1 To 100
            text = Run("xclip -o -selection clipboard").Replace(vbCr, "")
            If text <> "-" Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return text
    End Function

    ''' <summary>The 14 boxes: the pitches of rows 1 to 7, then their depths.</summary>
    Public Function Boxes() As String()
        Return Enumerable.Range(0, 14).Select(Function(i) TextAt(67 + 40 * (i Mod 7), If(i < 7, 38, 60))).ToArray()
    End Function

    ''' <summary>Waits for a message box and presses its OK button.</summary>
    Public Shared Sub AnswerMessage()
        X("search --sync --onlyvisible --name ^OK$ mousemove --window %1 10 10 click 1")
    End Sub

    ''' <summary>Waits for the program and the stand-in to end, and returns what the stand-in printed.</summary>
    Public Function Finish() As String
        Assert.True(Stand.WaitForExit(60000), "the program did not end")
        Return Output.Result
    End Function

    Public Function Lines(ByVal name As String) As String()
        Return File.ReadAllLines(Path.Combine(Dir, name))
    End Function

    ''' <summary>The ci lines of JWC_TEMP.txt, each as its numbers: centre X, centre Y, radius, start and end angle.</summary>
    Public Function Arcs() As Double()()
        Return Lines("JWC_TEMP.txt").Where(Function(l) l.StartsWith("ci")) _
            .Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Skip(1).Take(5).Select(AddressOf Double.Parse).ToArray()).ToArray()
    End Function

    Private Shared Function Distance(ByVal p As Double(), ByVal q As Double()) As Double
        Return Math.Sqrt((q(0) - p(0)) ^ 2 + (q(1) - p(1)) ^ 2)
    End Function

    ''' <summary>
    ''' Checks the ci lines against the picked points ("X,Y X,Y …"): a closed cloud goes back to the
    ''' first point, and a side longer than pitch × scale is split into equal steps. Each arc runs
    ''' counter-clockwise from one cloud point to the next, within a thousandth of its radius, and
    ''' bulges to the right of its way; a full step's sagitta is depth × scale, so its radius is
    ''' (step² / 4 + sagitta²) / (2 sagitta), and in 比例 a shorter step's radius shrinks with its chord.
    ''' </summary>
    Public Sub AssertCloud(ByVal points As String, ByVal closed As Boolean, ByVal pitch As Double, ByVal depth As Double, ByVal layerScale As Double, ByVal proportional As Boolean)
        Dim picked = points.Split(" "c).Select(Function(t) t.Split(","c).Select(AddressOf Double.Parse).ToArray()).ToList()
        If closed Then picked.Add(picked(0))
        Dim cloud As New List(Of Double()) From {picked(0)}
        Dim stepLength = pitch * layerScale, sagitta = depth * layerScale
        For i = 1 To picked.Count - 1
            Dim p = picked(i - 1), q = picked(i), n = Math.Ceiling(Distance(p, q) / stepLength - 0.000001)
            For k = 1 To n
                cloud.Add({p(0) + (q(0) - p(0)) * k / n, p(1) + (q(1) - p(1)) * k / n})
            Next
        Next
        Dim arcs = Me.Arcs()
        Assert.Equal(cloud.Count - 1, arcs.Length)
        For i = 0 To arcs.Length - 1
            Dim a = arcs(i), chord = Distance(cloud(i), cloud(i + 1)), radius = (stepLength ^ 2 / 4 + sagitta ^ 2) / (2 * sagitta)
            If proportional Then radius = radius * chord / stepLength
            Dim tolerance = radius / 1000, middle = (a(3) + a(4)) / 2 * Math.PI / 180
            Assert.InRange(a(2), radius - tolerance, radius + tolerance)
            For Each e In {New With {.P = cloud(i), .Angle = a(3)}, New With {.P = cloud(i + 1), .Angle = a(4)}}
                Assert.InRange(Distance(e.P, {a(0) + a(2) * Math.Cos(e.Angle * Math.PI / 180), a(1) + a(2) * Math.Sin(e.Angle * Math.PI / 180)}), 0, tolerance)
            Next
            Dim way = {cloud(i + 1)(0) - cloud(i)(0), cloud(i + 1)(1) - cloud(i)(1)}
            Dim side = way(0) * (a(1) + a(2) * Math.Sin(middle) - cloud(i)(1)) - way(1) * (a(0) + a(2) * Math.Cos(middle) - cloud(i)(0))
            Assert.True(side < 0, "arc " & (i + 1) & " bulges to the left of its way")
        Next
    End Sub
End Class

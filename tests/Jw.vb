''' <summary>
''' Runs the built program as JW_CAD does, through the stand-in stubs/jw_cad.sh, in a folder of its
''' own, and works its window on the X display with xdotool as a user would.
''' </summary>
Public Class Jw
    Public Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Public ReadOnly Dir As String
    Private ReadOnly Stand As Process
    Private ReadOnly Output As Threading.Tasks.Task(Of String)
    Private ReadOnly Window As String
    Private ReadOnly Scale As Double

    ' Buttons below the tabs, at the centres that CloudForm.Designer.vb gives them.
    Public Shared ReadOnly ResetAt As New Drawing.Point(51, 144)
    Public Shared ReadOnly ExitAt As New Drawing.Point(155, 144)
    Public Shared ReadOnly ReverseAt As New Drawing.Point(229, 144)
    Public Shared ReadOnly DrawAt As New Drawing.Point(303, 144)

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

    ''' <summary>Starts the stand-in in the folder with its arguments (points, -g, -s) and waits for the window.</summary>
    Public Sub New(ByVal folder As String, ByVal arguments As String)
        Dir = folder
        Dim info As New ProcessStartInfo("bash", """" & Path.Combine(Root, "stubs", "jw_cad.sh") & """ -d """ & folder & """ " & arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Stand = Process.Start(info)
        Output = Stand.StandardOutput.ReadToEndAsync()
        Window = X("search --sync --name jww").Split(CChar(vbLf))(0)
        Scale = CInt(X("getwindowgeometry --shell " & Window).Split(CChar(vbLf))(3).Substring(6)) / 355
    End Sub

    Public Sub New(ByVal arguments As String)
        Me.New(NewFolder(), arguments)
    End Sub

    Public Shared Function X(ByVal arguments As String) As String
        Dim info As New ProcessStartInfo("timeout", "30 xdotool " & arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using p = Process.Start(info)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text.Trim()
        End Using
    End Function

    ''' <summary>Clicks at a place of the form, in the designer's units.</summary>
    Public Sub Click(ByVal at As Drawing.Point)
        X("mousemove --window " & Window & " " & CInt(at.X * Scale) & " " & CInt(at.Y * Scale) & " click 1")
    End Sub

    ''' <summary>Clicks at a place of a tab page; Mono draws the pages' tops a little higher than the designer.</summary>
    Public Sub ClickPage(ByVal x As Integer, ByVal y As Integer)
        Click(New Drawing.Point(11 + x, 36 + y))
    End Sub

    Public Sub ShowAssistTab()
        Click(New Drawing.Point(83, 28))
    End Sub

    ''' <summary>Row 1 to 7: its radio button, its pitch box and its depth box.</summary>
    Public Sub ChooseRow(ByVal row As Integer)
        ClickPage(16 + 40 * row, 18)
    End Sub

    ''' <summary>Clears the box of the row, types the keys into it (xdotool key names) and presses Enter.</summary>
    Public Sub TypeInto(ByVal row As Integer, ByVal depth As Boolean, ByVal keys As String)
        ClickPage(27 + 40 * row, If(depth, 60, 38))
        X("key End BackSpace BackSpace BackSpace BackSpace BackSpace " & keys)
    End Sub

    ''' <summary>Waits for the message box with this title and presses Enter on it.</summary>
    Public Sub AnswerMessage(ByVal title As String)
        X("search --sync --name " & title & " windowactivate --sync key Return")
    End Sub

    ''' <summary>Waits for the program and the stand-in to end, and returns what the stand-in printed.</summary>
    Public Function Finish() As String
        Dim ended = Stand.WaitForExit(60000)
        If Not ended Then X("search --name jww windowkill")
        Assert.True(ended, "the program did not end")
        Return Output.Result
    End Function

    Public Function Lines(ByVal name As String) As String()
        Return File.ReadAllLines(Path.Combine(Dir, name))
    End Function

    ''' <summary>Replaces a text in a data file of the folder, before the program starts.</summary>
    Public Shared Sub Edit(ByVal folder As String, ByVal name As String, ByVal text As String, ByVal replacement As String)
        Dim file = Path.Combine(folder, name)
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace(text, replacement))
    End Sub

    ''' <summary>The ci lines of JWC_TEMP.txt, each as its numbers: centre X, centre Y, radius, start and end angle.</summary>
    Public Function Arcs() As Double()()
        Return Lines("JWC_TEMP.txt").Where(Function(l) l.StartsWith("ci")) _
            .Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Skip(1).Take(5).Select(AddressOf Double.Parse).ToArray()).ToArray()
    End Function
End Class

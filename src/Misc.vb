''' <summary>
''' Holds the program's shared state and the path-building routines. AppState keeps the module-level
''' globals, and PathData defines the point structures and the arrays that hold them.
''' RewriteDataFile rewrites a file of key=value lines, taking each new value in order from
''' AppState.ReplacementValues, so that array must be filled first. BuildPath reads StepLength,
''' splits a segment into equal steps, and leaves its results in AppState and in
''' PathData.PathPoints.
''' </summary>
Module AppState
#Region "パラメータ"

    Public BasePath As String
    Public OutputPath As String
    ''' <summary>
    ''' RewriteDataFile reads this from index 1 upward, taking one entry for each line that does not
    ''' start with ';'. It never reads index 0.
    ''' </summary>
    Public ReplacementValues() As String
    Public TargetControl As Control
    Public HighlightColor As Color = Color.Yellow
    Public BaseColor As Color = Color.White

    Public Const TempCopyFileName As String = "JWC_TEMP_Copy.txt"
    Public Const PreviousFileName As String = "JWC_TEMP_前.txt"

    ''' <summary>
    ''' BuildPath sets this to the number of points it stores, so PathPoints holds valid entries at
    ''' 1 to PointCount.
    ''' </summary>
    Public PointCount As Integer
    Public ArcCenterX As Double
    Public ArcCenterY As Double
    Public ArcRadius As Double
    Public StartAngle As Double
    Public EndAngle As Double
    Public HorizontalDirection As String
    Public VerticalDirection As String
    Public Direction As String
    Public DeltaX As Double
    Public DeltaY As Double
    Public Distance As Double
    ''' <summary>
    ''' BuildPath divides the segment length by this, so it must be set to a positive value before
    ''' BuildPath is called.
    ''' </summary>
    Public StepLength As Double
    Public StepX As Double
    Public StepY As Double
    Public CurrentX As Double
    Public CurrentY As Double
    Public StatusText As String = "起動未完了"
    Public SavedTop As Integer
    Public SavedLeft As Integer
    Public SelectedRow As Integer
    Public RadiusMode As String
    Public CloudShape As String
    Public ClosingState As String
    Public PendingMessage As String = ""
    Public ScaleX As Single
    Public ScaleY As Single
    Public Label As String
    Public SelectedIndex As Integer
    Public StoredPath As String
    Public Const MinPitch As Double = 1.1
    Public Const MaxPitch As Integer = 32
    Public MaxPoints As Integer
    Public EndIndex As Integer
    Public SpeedSamples() As Single
    Public LastLayerScale As Single = 0.0F
    Public Notes As String
    Public Threshold As Single
    Public MinValue As Double
    Public MaxValue As Double
    Public DrawDirection As String
    Public DepthCheck As String
    Public PreviousFileMode As String
    Public LineTexts() As String
    Public RepeatCount As Integer
    Public LastPointX As Integer
    Public LastPointY As Integer
    Public Const PiValue As Double = 3.14159
    Public UserName As String
    Public VersionText As String
    Public Caption As String
    Public DepthLimit As Single
    Public Angle As Double
    Public Radius As Double
    Public Width As Double
    Public Height As Double
    Public StepRadius As Double
    Public BaseRadius As Double
    Public ChordLength As Single
    Public StepEndX As Double
    Public StepStartX As Double
    Public StepEndY As Double
    Public StepStartY As Double
    Public HalfChord As Single
    Public ChordAngle As Single
    Public ChordComplement As Single
    Public HalfSweep As Single
    Public RadiusAngle As Single
    Public RadiusComplement As Single
    Public CenterDistance As Single
    Public ChordDeltaX As Double
    Public ChordDeltaY As Double
    Public CenterOffsetX As Double
    Public CenterOffsetY As Double
    Public CenterX As Double
    Public CenterY As Double

#End Region
End Module

Module PathData

    Public FloatPoints() As FloatPoint
    Public Positions() As Coordinate
    Public ReversedPositions() As Coordinate
    Public Velocities() As Offset
    ''' <summary>
    ''' BuildPath fills this from index 1 and leaves element 0 at its default (0,0).
    ''' </summary>
    Public PathPoints() As PathPoint

    Structure FloatPoint
        Dim X As Single
        Dim Y As Single
    End Structure

    Structure Coordinate
        Dim X As Double
        Dim Y As Double
    End Structure

    Structure Offset
        Dim DeltaX As Double
        Dim DeltaY As Double
    End Structure

    Structure PathPoint
        Dim PointX As Double
        Dim PointY As Double
    End Structure

End Module

Module PathTools

#Region "設定ファイルの読み込み"

    ''' <summary>
    ''' Reads the whole file into memory, then reopens it for output and rewrites every line, each
    ''' wrapped in double quotes.
    ''' </summary>
    Public Sub RewriteDataFile(ByVal itemCount As Object, ByVal filePath As Object)

        Dim strLx As String
        Dim lLoopcount4 As Integer
        Dim lLoopcount2 As Object
        Dim str_rc3 As String
        Dim lLoopcount3, yy As Object
        Dim ff As Object
        Dim str149, strLxl, str_rc6, str_rt7, str100 As String


        str_rc3 = ""
        str149 = ""

        ' Room for 51 lines (indexes 0 to 50) at first; it grows for a longer file.
        Dim data(50) As String

        ff = FreeFile()
        str100 = filePath
        FileOpen(ff, str100, OpenMode.Input)

        lLoopcount2 = 0
        While Not EOF(ff)
            strLx = LineInput(ff)

            ' Strips every double quote so the quotes added on write are not doubled when the file
            ' is rewritten again.
            str149 = strLx.Replace("""", "")

            ' Grows the buffer one slot at a time once the file passes 51 lines.
            If lLoopcount2 > UBound(data) Then ReDim Preserve data(lLoopcount2)
            data(lLoopcount2) = str149
            lLoopcount2 = lLoopcount2 + 1

        End While
        ' After this, lLoopcount2 is the index of the last line. An empty file gives -1, so the
        ' write loop does not run and the file is left empty.
        lLoopcount2 = lLoopcount2 - 1
        FileClose(ff)


        ff = FreeFile()
        FileOpen(ff, str100, OpenMode.Output)

        lLoopcount4 = 0

        For lLoopcount3 = 0 To lLoopcount2
            strLx = data(lLoopcount3)
            str_rc3 = Mid(strLx, 1, 1)
            If str_rc3 = ";" Then
                PrintLine(ff, """" & strLx & """")
            Else
                ' If the line has no '=', InStr returns 0 and Mid returns "", so the line becomes
                ' only the new value. For example, "Pitch=5" with the value "7" is written as
                ' "Pitch=7" in quotes.
                yy = InStr(strLx, "=")
                strLxl = Mid(strLx, 1, yy)
                lLoopcount4 = lLoopcount4 + 1
                ' Blank lines also land here and consume a value. ReplacementValues needs one
                ' entry past index 0 for each such line, or this index fails.
                str_rt7 = AppState.ReplacementValues(lLoopcount4)
                str_rc6 = """" & strLxl & str_rt7 & """"
                PrintLine(ff, str_rc6)
            End If
        Next lLoopcount3
        FileClose(ff)

    End Sub

#End Region

    ''' <summary>
    ''' Splits the segment from (x1,y1) to (x11,y11) into equal steps no longer than StepLength.
    ''' Each step's end point is stored, but the start point is not.
    ''' </summary>
    Sub BuildPath(ByVal x1 As Object, ByVal y1 As Object, ByVal x11 As Object, ByVal y11 As Object)
        Dim dblSpanKyori As Double
        Dim dividing_point As Double
        Dim intSpanKosu As Integer
        Dim i As Integer


        ' Equal coordinates count as left or down. On a vertical segment StepX is 0, so the chosen
        ' side has no effect.
        If x1 >= x11 Then
            HorizontalDirection = "左向き"
        Else
            HorizontalDirection = "右向き"
        End If

        If y1 >= y11 Then
            VerticalDirection = "下向き"
        Else
            VerticalDirection = "上向き"
        End If
        Direction = HorizontalDirection & VerticalDirection

        ' Room for 500 steps only. A segment needing more than 500 steps overruns the array at the
        ' store below.
        ReDim PathPoints(500)


        PointCount = 0

        DeltaX = Math.Abs(x1 - x11)
        DeltaY = Math.Abs(y1 - y11)
        Distance = Math.Sqrt((DeltaX ^ 2) + (DeltaY ^ 2))
        dividing_point = Distance / StepLength
        ' Rounds up to whole steps. With Distance 10 and StepLength 3, 3.33 becomes 4 steps of
        ' 2.5. With Distance 0 there are no steps, the loop is skipped and PointCount stays 0.
        dblSpanKyori = Int(dividing_point + 0.99999999)
        intSpanKosu = CInt(dblSpanKyori)

        StepX = DeltaX / dblSpanKyori
        StepY = DeltaY / dblSpanKyori

        CurrentX = x1
        CurrentY = y1

        For i = 1 To intSpanKosu
            '雲の向き処理
            Select Case Direction
                Case "左向き下向き"
                    CurrentX = CurrentX - StepX
                    CurrentY = CurrentY - StepY
                Case "左向き上向き"
                    CurrentX = CurrentX - StepX
                    CurrentY = CurrentY + StepY
                Case "右向き下向き"
                    CurrentX = CurrentX + StepX
                    CurrentY = CurrentY - StepY
                Case "右向き上向き"
                    CurrentX = CurrentX + StepX
                    CurrentY = CurrentY + StepY
            End Select

            ' Snaps the final point to the exact end so rounding error from repeated adding does
            ' not shift it.
            If i = intSpanKosu Then
                CurrentX = x11
                CurrentY = y11
            End If

            PointCount = PointCount + 1
            PathPoints(PointCount).PointX = CurrentX
            PathPoints(PointCount).PointY = CurrentY
        Next i

        ' Trims the array so its upper bound equals PointCount.
        ReDim Preserve PathPoints(PointCount)

    End Sub

End Module

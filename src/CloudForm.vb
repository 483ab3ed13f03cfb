' Edits a seven-row table of cloud pitch (X) and depth (Y), reads placement points from
' JWC_TEMP_Copy.txt, and on Draw or Reverse writes one "ci" arc line per step into JWC_TEMP.txt,
' saves its settings and ends the program. Loading fills PathData.FloatPoints from 雲の条件.DAT, the
' window and mode settings from 諸条件.DAT, and PathData.Positions from the work file. Only after
' that does it set StatusText to "起動完了", which the key, radio and check handlers test first. Box
' edits pass through a key filter, a range check and a store-or-restore step that share
' AppState.TargetControl, SelectedIndex and PendingMessage. Drawing takes the chosen row through
' ScaleX and ScaleY.
Option Explicit On

''' <summary>
''' The form keeps its working data in AppState and PathData, and its methods hand values to one
''' another through those fields rather than through parameters, so the order in which they run
''' matters.
''' </summary>
Public Class CloudForm
#Region "コントロール　イベントサブルーチン"
    ''' <summary>
    ''' Clearing all fourteen boxes first keeps at most one box highlighted. The highlight goes back
    ''' to BaseColor when an edit is accepted or rejected on Enter.
    ''' </summary>
    Private Sub PitchBox1_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles PitchBox1.MouseClick
        入力枠色初期化()
        PitchBox1.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Pitch box of row 1. TargetControl and SelectedIndex are set on every key, before the startup
    ''' test. So the later store or restore acts on the box that last got a key and on its row,
    ''' which need not be the row chosen by the radio buttons.
    ''' </summary>
    Private Sub PitchBox1_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PitchBox1.KeyPress
        AppState.TargetControl = PitchBox1
        AppState.SelectedIndex = 1
        ' Until loading has finished, no key is filtered or handled here.
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            ' Only Enter, Backspace, the ten digits and "." pass. The digit test compares
            ' one-character strings, so "5" passes and "a" or "-" does not. A "." may be typed
            ' more than once.
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            ' A refused key is swallowed by setting Handled, so it never reaches the box text, and
            ' the handler returns before any shared state below changes.
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            ' Any accepted key other than Enter leaves this "no check" state. The processing step
            ' then stores nothing and only refreshes ScaleX and ScaleY from the chosen row.
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    ' Marking Enter handled keeps the carriage return out of the box text, so the
                    ' text still holds only the number.
                    e.Handled = True
                    ' ScaleX takes the typed value for the range check; a text that is no number
                    ' gives 0 and is rejected. A rejected value is put back from the row's preset.
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleX)
                    ' The range check replaces this with "入力文字ＯＫ" or "入力文字ＮＧ", so only the bounds
                    ' decide whether the value is stored.
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック1()
            End Select
            ' Runs for every accepted key, Enter or not, and reads the PendingMessage set just
            ' above.
            TextBox1_イベント_Tx内容処理1()
        End If
    End Sub

    ''' <summary>
    ''' Same highlight rule as the other thirteen boxes: reset all, then mark this one.
    ''' </summary>
    Private Sub PitchBox2_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles PitchBox2.MouseClick
        入力枠色初期化()
        PitchBox2.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 2 version of the pitch key handler. Only the box and SelectedIndex differ, and together
    ''' they decide which FloatPoints entry a stored or restored value belongs to.
    ''' </summary>
    Private Sub PitchBox2_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PitchBox2.KeyPress
        AppState.TargetControl = PitchBox2
        AppState.SelectedIndex = 2
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    ' ScaleX holds the typed pitch only for the range check. The processing call
                    ' reloads ScaleX from the chosen row straight after.
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleX)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック1()
            End Select
            TextBox1_イベント_Tx内容処理1()
        End If
    End Sub

    Private Sub PitchBox3_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles PitchBox3.MouseClick
        入力枠色初期化()
        PitchBox3.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 3 pitch. A value stored here changes the drawing only if row 3 is also the row chosen by
    ''' the radio buttons, since drawing reads FloatPoints(SelectedRow), not SelectedIndex.
    ''' </summary>
    Private Sub PitchBox3_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PitchBox3.KeyPress
        AppState.TargetControl = PitchBox3
        AppState.SelectedIndex = 3
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                ' Leaving here keeps the earlier PendingMessage, but the next accepted key sets it
                ' again before it is read.
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleX)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック1()
            End Select
            TextBox1_イベント_Tx内容処理1()
        End If
    End Sub

    Private Sub PitchBox4_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles PitchBox4.MouseClick
        入力枠色初期化()
        PitchBox4.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 4 pitch. Enter parses the whole box text, not just the typed keys, so a value shown
    ''' since loading can be confirmed again by pressing Enter.
    ''' </summary>
    Private Sub PitchBox4_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PitchBox4.KeyPress
        AppState.TargetControl = PitchBox4
        AppState.SelectedIndex = 4
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleX)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック1()
            End Select
            TextBox1_イベント_Tx内容処理1()
        End If
    End Sub

    Private Sub PitchBox5_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles PitchBox5.MouseClick
        入力枠色初期化()
        PitchBox5.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 5 pitch, handled exactly like the other pitch rows.
    ''' </summary>
    Private Sub PitchBox5_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PitchBox5.KeyPress
        AppState.TargetControl = PitchBox5
        AppState.SelectedIndex = 5
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleX)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック1()
            End Select
            ' The store step works on TargetControl and SelectedIndex as set at the top of this
            ' handler.
            TextBox1_イベント_Tx内容処理1()
        End If
    End Sub

    Private Sub PitchBox6_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles PitchBox6.MouseClick
        入力枠色初期化()
        PitchBox6.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 6 pitch.
    ''' </summary>
    Private Sub PitchBox6_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PitchBox6.KeyPress
        AppState.TargetControl = PitchBox6
        AppState.SelectedIndex = 6
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleX)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック1()
            End Select
            TextBox1_イベント_Tx内容処理1()
        End If
    End Sub

    Private Sub PitchBox7_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles PitchBox7.MouseClick
        入力枠色初期化()
        PitchBox7.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 7 pitch. SelectedIndex 7 is the top index of FloatPoints, which is sized 0 to 7.
    ''' </summary>
    Private Sub PitchBox7_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PitchBox7.KeyPress
        AppState.TargetControl = PitchBox7
        AppState.SelectedIndex = 7
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleX)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック1()
            End Select
            TextBox1_イベント_Tx内容処理1()
        End If
    End Sub

    ''' <summary>
    ''' Acts on the PendingMessage left by a pitch handler. "入力文字ＯＫ" stores the box text as the X of
    ''' row SelectedIndex. "入力文字ＮＧ" writes the stored X back into the box and beeps. Both put the
    ''' box back to BaseColor and move focus to ReverseButton, so a further Enter then clicks that
    ''' button and starts a reversed drawing.
    ''' </summary>
    Private Sub TextBox1_イベント_Tx内容処理1()
        Select Case AppState.PendingMessage
            Case "入力文字ＯＫ"
                AppState.TargetControl.BackColor = AppState.BaseColor
                ' CSng reads the same text that TryParse and the range check have just accepted,
                ' so the stored value is the one that was checked.
                PathData.FloatPoints(AppState.SelectedIndex).X = CSng(AppState.TargetControl.Text)
                ReverseButton.Focus()
            Case "入力文字ＮＧ"
                AppState.TargetControl.BackColor = AppState.BaseColor
                ' A rejected pitch, such as one above MaxPitch, is replaced in the box by the
                ' row's stored pitch, so the box and FloatPoints show the same value again.
                AppState.TargetControl.Text = CStr(PathData.FloatPoints(AppState.SelectedIndex).X)
                ReverseButton.Focus()
                Beep()
            Case "入力文字確認無し"
        End Select
        ' Whichever row was edited, drawing takes the chosen row's pitch and depth.
        選択段の条件取得()
    End Sub

    ''' <summary>
    ''' Both bounds are inclusive, so a value equal to MinPitch or MaxPitch is accepted. The bounds
    ''' are taken from AppState as they stand.
    ''' </summary>
    Private Sub 数値範囲チエック1()
        'ピッチ
        If AppState.MinPitch <= AppState.ScaleX And AppState.ScaleX <= AppState.MaxPitch Then
            AppState.PendingMessage = "入力文字ＯＫ"
        Else
            AppState.PendingMessage = "入力文字ＮＧ"
        End If
    End Sub

    Private Sub DepthBox1_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles DepthBox1.MouseClick
        入力枠色初期化()
        DepthBox1.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Depth box of row 1. It uses the same key filter as the pitch boxes, but Enter parses into
    ''' ScaleY, checks with 数値範囲チエック and stores into Y through TextBox1_イベント_Tx内容処理.
    ''' </summary>
    Private Sub DepthBox1_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DepthBox1.KeyPress
        AppState.TargetControl = DepthBox1
        AppState.SelectedIndex = 1
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    ' ScaleY, the depth used for drawing, holds the typed value only until the
                    ' processing step reloads it from the chosen row.
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleY)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック()
            End Select
            TextBox1_イベント_Tx内容処理()
        End If
    End Sub

    Private Sub DepthBox2_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles DepthBox2.MouseClick
        入力枠色初期化()
        DepthBox2.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 2 depth. SelectedIndex 2 makes an accepted value the Y of FloatPoints(2).
    ''' </summary>
    Private Sub DepthBox2_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DepthBox2.KeyPress
        AppState.TargetControl = DepthBox2
        AppState.SelectedIndex = 2
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleY)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック()
            End Select
            TextBox1_イベント_Tx内容処理()
        End If
    End Sub

    Private Sub DepthBox3_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles DepthBox3.MouseClick
        入力枠色初期化()
        DepthBox3.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 3 depth. A depth accepted here can still be refused at drawing time, because 雲の深さチエック1
    ''' also limits depth to 49.5 % of the chosen row's pitch.
    ''' </summary>
    Private Sub DepthBox3_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DepthBox3.KeyPress
        AppState.TargetControl = DepthBox3
        AppState.SelectedIndex = 3
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleY)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック()
            End Select
            TextBox1_イベント_Tx内容処理()
        End If
    End Sub

    Private Sub DepthBox4_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles DepthBox4.MouseClick
        入力枠色初期化()
        DepthBox4.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 4 depth. As in every box, typed text is stored only on Enter, so leaving the box with
    ''' unconfirmed text keeps the old value in FloatPoints.
    ''' </summary>
    Private Sub DepthBox4_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DepthBox4.KeyPress
        AppState.TargetControl = DepthBox4
        AppState.SelectedIndex = 4
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleY)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック()
            End Select
            TextBox1_イベント_Tx内容処理()
        End If
    End Sub

    Private Sub DepthBox5_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles DepthBox5.MouseClick
        入力枠色初期化()
        DepthBox5.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 5 depth, handled exactly like the other depth rows.
    ''' </summary>
    Private Sub DepthBox5_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DepthBox5.KeyPress
        AppState.TargetControl = DepthBox5
        AppState.SelectedIndex = 5
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleY)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック()
            End Select
            TextBox1_イベント_Tx内容処理()
        End If
    End Sub

    Private Sub DepthBox6_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles DepthBox6.MouseClick
        入力枠色初期化()
        DepthBox6.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 6 depth.
    ''' </summary>
    Private Sub DepthBox6_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DepthBox6.KeyPress
        AppState.TargetControl = DepthBox6
        AppState.SelectedIndex = 6
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleY)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック()
            End Select
            TextBox1_イベント_Tx内容処理()
        End If
    End Sub

    Private Sub DepthBox7_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles DepthBox7.MouseClick
        入力枠色初期化()
        DepthBox7.BackColor = AppState.HighlightColor
    End Sub

    ''' <summary>
    ''' Row 7 depth, the last entry of FloatPoints.
    ''' </summary>
    Private Sub DepthBox7_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DepthBox7.KeyPress
        AppState.TargetControl = DepthBox7
        AppState.SelectedIndex = 7
        If AppState.StatusText = "起動完了" Then
            Dim 入力文字 As String
            Dim 文字判断 As String = ""
            文字判断 = "受付けない"
            入力文字 = e.KeyChar
            If 入力文字 = vbCr Or 入力文字 = vbBack Then
                文字判断 = "受付ける"
            End If
            If "0" <= 入力文字 And 入力文字 <= "9" Then
                文字判断 = "受付ける"
            End If
            If 入力文字 = "." Then
                文字判断 = "受付ける"
            End If
            If 文字判断 = "受付けない" Then
                'エラー音を鳴らす
                System.Media.SystemSounds.Exclamation.Play()
                'これ以上押させない
                e.Handled = True
                Exit Sub
            End If
            入力文字 = e.KeyChar
            AppState.PendingMessage = "入力文字確認無し"
            Select Case e.KeyChar
                Case ChrW(13)
                    e.Handled = True
                    Single.TryParse(AppState.TargetControl.Text, AppState.ScaleY)
                    AppState.PendingMessage = "入力文字ＯＫ"
                    数値範囲チエック()
            End Select
            TextBox1_イベント_Tx内容処理()
        End If
    End Sub

    ''' <summary>
    ''' Depth counterpart of the pitch processing step. It has the same color, focus and beep
    ''' handling, but works on the Y of row SelectedIndex.
    ''' </summary>
    Private Sub TextBox1_イベント_Tx内容処理()
        Select Case AppState.PendingMessage
            Case "入力文字ＯＫ"
                AppState.TargetControl.BackColor = AppState.BaseColor
                ' An accepted depth is stored as Y of the edited row. A rejected one is restored
                ' from it in the box.
                PathData.FloatPoints(AppState.SelectedIndex).Y = CSng(AppState.TargetControl.Text)
                ReverseButton.Focus()
            Case "入力文字ＮＧ"
                AppState.TargetControl.BackColor = AppState.BaseColor
                ' Example: typing 20 in a depth box fails the 0.55 to 16 check, and the box shows
                ' the row's stored depth again.
                AppState.TargetControl.Text = CStr(PathData.FloatPoints(AppState.SelectedIndex).Y)
                ReverseButton.Focus()
                Beep()
            Case "入力文字確認無し"
        End Select
        選択段の条件取得()
    End Sub

    ''' <summary>
    ''' Called before every highlight and on reset. It returns all seven pitch boxes and all seven
    ''' depth boxes to BaseColor.
    ''' </summary>
    Private Sub 入力枠色初期化()
        PitchBox1.BackColor = AppState.BaseColor
        DepthBox1.BackColor = AppState.BaseColor
        PitchBox2.BackColor = AppState.BaseColor
        DepthBox2.BackColor = AppState.BaseColor
        PitchBox3.BackColor = AppState.BaseColor
        DepthBox3.BackColor = AppState.BaseColor
        PitchBox4.BackColor = AppState.BaseColor
        DepthBox4.BackColor = AppState.BaseColor
        PitchBox5.BackColor = AppState.BaseColor
        DepthBox5.BackColor = AppState.BaseColor
        PitchBox6.BackColor = AppState.BaseColor
        DepthBox6.BackColor = AppState.BaseColor
        PitchBox7.BackColor = AppState.BaseColor
        DepthBox7.BackColor = AppState.BaseColor
    End Sub

    ''' <summary>
    ''' The depth bounds are fixed here at 0.55 to 16, both inclusive. Drawing also requires a depth
    ''' of at most 49.5 % of the pitch, so a depth of 16 is drawable only with a pitch of about
    ''' 32.33 or more.
    ''' </summary>
    Private Sub 数値範囲チエック()
        '深さ
        If 0.55 <= AppState.ScaleY And AppState.ScaleY <= 16 Then
            AppState.PendingMessage = "入力文字ＯＫ"
        Else
            AppState.PendingMessage = "入力文字ＮＧ"
        End If
    End Sub

    ''' <summary>
    ''' While ClosingState is "終了No", as Load sets it, closing the window runs the same path as
    ''' ExitButton: restore the work file, save both condition files and end.
    ''' </summary>
    Private Sub CloudForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If AppState.ClosingState = "終了No" Then
            雲の条件マスク退避処理()
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. 雲の条件吸い上げ must run before 変数条件, which reads FloatPoints of the saved row.
    ''' StatusText is set last, so the Checked changes made while loading do not trigger the row and
    ''' mode handlers.
    ''' </summary>
    Private Sub CloudForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '閉じる処理開始処理
        AppState.ClosingState = "終了No"
        Me.CenterToScreen()
        'カレントデレクトリィ設定
        AppState.BasePath = My.Computer.FileSystem.CurrentDirectory
        ' With "置き変える", a drawing first copies the work file to JWC_TEMP_前.txt. UsePreviousButton
        ' switches this off.
        AppState.PreviousFileMode = "置き変える"
        AppState.VersionText = ".Net 2013_0106 版"

        '取り扱い条件データを初期設定する処理
        雲の条件吸い上げ()
        変数条件()
        著作権()

        Dim s作図条件番号読み込み用ファイル As String
        ' Points come from the copy of the work file. JWC_TEMP.txt itself is rewritten later from
        ' this same copy.
        s作図条件番号読み込み用ファイル = "JWC_TEMP_Copy.txt"
        作図条件読み込み処理(s作図条件番号読み込み用ファイル)

        AppState.StatusText = "起動完了"
    End Sub

    ''' <summary>
    ''' Reads the named work file, relative to BasePath, into SpeedSamples, Notes and Positions. It
    ''' then picks Threshold, drops a repeated closing point and lists the points. It runs at load
    ''' and again from UsePreviousButton, and each run re-creates SpeedSamples and Positions.
    ''' </summary>
    Private Sub 作図条件読み込み処理(ByVal s作図条件番号読み込み用ファイル As String)
        ReDim AppState.SpeedSamples(16)
        ' Positions is sized for 150 points numbered from 1, so the file may hold at most 150 "hp"
        ' lines.
        AppState.MaxPoints = 150
        ReDim PathData.Positions(AppState.MaxPoints)
        Dim tenkazu As Integer
        Dim fp As Integer = FreeFile()
        AppState.Caption = AppState.BasePath & "\" & s作図条件番号読み込み用ファイル
        FileOpen(fp, AppState.Caption, OpenMode.Input)
        tenkazu = 0
        Dim 取得行データ1 As String
        取得行データ1 = ""
        Dim teara(32) As String
        ' Each line is matched on its first two characters only, and a line that matches no tag is
        ' skipped.
        Do Until EOF(fp)
            取得行データ1 = LineInput(fp)
            If Mid(取得行データ1, 1, 2) = "hs" Then
                ' Fields are split on single spaces. Field 0 is the "hs" tag itself, so fields 1
                ' to 16 are the sixteen samples, and the line must hold at least sixteen numbers
                ' after the tag.
                teara = Split(取得行データ1, " ")
                Dim dataK As Integer = UBound(teara)
                For dataL As Integer = 1 To 16
                    AppState.SpeedSamples(dataL) = CSng(teara(dataL))
                Next
                AppState.LastLayerScale = AppState.SpeedSamples(16)
            End If
            If Mid(取得行データ1, 1, 2) = "lg" Then
                ' Notes gets the one character right after "lg", upper-cased. For example, "lg3"
                ' gives "3" and "lgb" gives "B".
                AppState.Notes = UCase(Mid(取得行データ1, 3, 1))
            End If
            If Mid(取得行データ1, 1, 2) = "hp" Then
                tenkazu = tenkazu + 1
                teara = Split(取得行データ1, " ")
                Dim dataK1 As Integer = UBound(teara)
                Dim dataL As String
                Dim dataM As String
                Dim dataN As String
                Dim dataO As String
                dataL = teara(0)
                dataM = teara(1)
                dataN = teara(2)
                dataO = teara(3)
                ' Fields 2 and 3 of an "hp" line become the X and Y of the next point, counted
                ' from 1.
                PathData.Positions(tenkazu).X = CDbl(dataN)
                PathData.Positions(tenkazu).Y = CDbl(dataO)
            End If
        Loop
        FileClose(fp)

        ' Notes is read as one hex digit n and selects SpeedSamples(n + 1). So "0" gives sample 1,
        ' "9" sample 10, "A" sample 11 and "F" sample 16. Any other character leaves Threshold as
        ' it was.
        Select Case AppState.Notes
            Case "0" To "9"
                AppState.Threshold = AppState.SpeedSamples(Val(AppState.Notes) + 1)
            Case "A"
                AppState.Threshold = AppState.SpeedSamples(11)
            Case "B"
                AppState.Threshold = AppState.SpeedSamples(12)
            Case "C"
                AppState.Threshold = AppState.SpeedSamples(13)
            Case "D"
                AppState.Threshold = AppState.SpeedSamples(14)
            Case "E"
                AppState.Threshold = AppState.SpeedSamples(15)
            Case "F"
                AppState.Threshold = AppState.SpeedSamples(16)
        End Select

        AppState.EndIndex = tenkazu
        ReDim Preserve PathData.Positions(AppState.EndIndex)
        '重複配置点チエック 初終一致は末尾を削除
        If AppState.EndIndex > 0 AndAlso PathData.Positions(1).X = PathData.Positions(AppState.EndIndex).X AndAlso PathData.Positions(1).Y = PathData.Positions(AppState.EndIndex).Y Then
            AppState.EndIndex = AppState.EndIndex - 1
            ReDim Preserve PathData.Positions(AppState.EndIndex)
        End If
        '打ち出し
        PointList.Items.Clear()
        For loopIndex As Integer = 1 To AppState.EndIndex
            AppState.MinValue = PathData.Positions(loopIndex).X
            AppState.MaxValue = PathData.Positions(loopIndex).Y
            Dim sa As String
            ' Format "###  " prints the index without leading zeros followed by two spaces, and
            ' Str puts a leading space before non-negative numbers. Point 3 at (10, -2) therefore
            ' shows as "3   10  -2".
            sa = Format(loopIndex, "###  ") & Str(AppState.MinValue) & "  " & Str(AppState.MaxValue)
            PointList.Items.Add(sa)
        Next loopIndex
        CountLabel.Text = Str(AppState.EndIndex) & "件"
    End Sub

    Private Sub 著作権()
        '著作権など
        Dim fp1 As Integer = FreeFile()
        AppState.Caption = AppState.BasePath & "\" & "著作権など.dat"
        Try
            CopyrightBox.Text = My.Computer.FileSystem.ReadAllText(AppState.Caption, System.Text.Encoding.Default)

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "エラー")
        End Try

    End Sub

    ''' <summary>
    ''' Reads 諸条件.DAT. Quotes are stripped, lines starting with ";" are skipped, and each other line
    ''' is split at its first "=". The key is ignored and the n-th value fills the n-th setting, so
    ''' the file order must match the order in which 諸条件退避 hands the values over.
    ''' </summary>
    Private Sub 変数条件()
        '変数条件
        Dim KeyValue As String
        Dim Tcoun As Integer
        Dim fp変数読み込み用ファイルNo As Integer
        Dim iMidKey As Integer
        Dim Key As String
        Dim p確認1 As String
        Dim 先頭文字 As String = ""
        Dim nGyou As String       '１行づつを受ける変数
        Dim C As String = ""
        fp変数読み込み用ファイルNo = FreeFile()
        Dim fh諸条件 As String = AppState.BasePath & "\諸条件.DAT"
        FileOpen(fp変数読み込み用ファイルNo, fh諸条件, OpenMode.Input)
        Tcoun = 0
        Do Until EOF(fp変数読み込み用ファイルNo)
            nGyou = LineInput(fp変数読み込み用ファイルNo)
            C = nGyou.Replace("""", "")
            先頭文字 = Mid(C, 1, 1)
            If 先頭文字 = ";" Then
            Else
                ' A non-comment line with no "=", an empty line included, gives IndexOf -1, and
                ' Substring(0, -1) then throws.
                iMidKey = C.IndexOf("=")
                Key = C.Substring(0, iMidKey)
                KeyValue = C.Substring(iMidKey + 1)
                Tcoun = Tcoun + 1
                ' Values after the sixth are read and dropped. The first three must be whole
                ' numbers for CInt.
                Select Case Tcoun
                    Case 1
                        AppState.SavedTop = CInt(KeyValue)
                    Case 2
                        AppState.SavedLeft = CInt(KeyValue)
                    Case 3
                        AppState.SelectedRow = CInt(KeyValue)
                    Case 4
                        AppState.RadiusMode = KeyValue
                    Case 5
                        AppState.CloudShape = KeyValue
                    Case 6
                        AppState.StoredPath = KeyValue
                End Select
            End If
        Loop
        FileClose(fp変数読み込み用ファイルNo)
        ' The first value is the saved Top and the second the saved Left, so X comes from
        ' SavedLeft.
        Me.Location = New System.Drawing.Point(AppState.SavedLeft, AppState.SavedTop)
        ' A saved row outside 1 to 7 leaves every radio button unchecked.
        Select Case AppState.SelectedRow
            Case 1
                Row1Radio.Checked = True
            Case 2
                Row2Radio.Checked = True
            Case 3
                Row3Radio.Checked = True
            Case 4
                Row4Radio.Checked = True
            Case 5
                Row5Radio.Checked = True
            Case 6
                Row6Radio.Checked = True
            Case 7
                Row7Radio.Checked = True
        End Select
        ' Relies on 雲の条件吸い上げ having filled FloatPoints before this runs.
        AppState.ScaleX = PathData.FloatPoints(AppState.SelectedRow).X
        AppState.ScaleY = PathData.FloatPoints(AppState.SelectedRow).Y
        ' When the folder saved last time differs from the current one, the settings fall back to
        ' defaults and the cloud conditions are restored from the original file.
        If AppState.StoredPath = AppState.BasePath Then
            AppState.StoredPath = AppState.BasePath
        Else
            仮設定対象パス設定()
        End If
        p確認1 = ""
        ' An unknown radius or shape value is only reported. The check box keeps its designer
        ' state and the mode string stays as read, which the toggle handlers then leave alone.
        Select Case AppState.RadiusMode
            Case "一定"
                ConstantRadiusCheck.Checked = True
            Case "比例"
                ConstantRadiusCheck.Checked = False
            Case Else
                p確認1 = p確認1 & "半径は、" & _
                "『一定』か 『比例』です。" & vbCrLf & vbCrLf
                p確認1 = p確認1 & "現状は → " & _
                AppState.RadiusMode & vbCrLf & vbCrLf
                p確認1 = p確認1 & "予定外の条件になっています。" & vbCrLf & vbCrLf
                MsgBox(p確認1, , "0145_半径が予想外")
        End Select

        Select Case AppState.CloudShape
            Case "開く"
                ClosedCloudCheck.Checked = False
            Case "閉る"
                ClosedCloudCheck.Checked = True
            Case Else
                p確認1 = ""
                p確認1 = p確認1 & "雲の形状は、" & _
                "『開く』か 『閉る』です。" & vbCrLf & vbCrLf
                p確認1 = p確認1 & "現状は → " & _
                AppState.CloudShape & vbCrLf & vbCrLf
                p確認1 = p確認1 & "予定外の条件になっています。" & vbCrLf & vbCrLf
                MsgBox(p確認1, , "0178_雲の形状が予想外")
        End Select
    End Sub

    ''' <summary>
    ''' Resets the settings to defaults. SelectedRow is set directly because checking Row3Radio
    ''' while loading does not run the row handler's body. It must also be set before the restore,
    ''' which reads FloatPoints(SelectedRow). The final StoredPath makes the next save record the
    ''' current folder.
    ''' </summary>
    Private Sub 仮設定対象パス設定()
        Me.CenterToScreen()
        Row3Radio.Checked = True
        AppState.SelectedRow = 3
        雲の初期化定義ファイル復元処理()
        AppState.RadiusMode = "一定"
        AppState.CloudShape = "閉る"
        AppState.StoredPath = AppState.BasePath
    End Sub

    ''' <summary>
    ''' Reads 雲の条件.DAT with the same comment, quote and "=" rules as 変数条件. The first seven values
    ''' are the pitches of rows 1 to 7 and the next seven the depths. Later values are ignored, and
    ''' missing ones stay 0 because FloatPoints is re-created first. The values are then copied into
    ''' the fourteen boxes.
    ''' </summary>
    Private Sub 雲の条件吸い上げ()
        Dim KeyValue As String
        Dim TebanN As Integer
        Dim Levelb As Integer
        Dim Levelt As Integer
        Dim fpYさん1 As Object
        Dim IMidKey As Object
        Dim Key As String
        Dim 先頭文字 As String = ""
        Dim nGyou As String       '１行づつを受ける変数
        Dim C As String = ""
        ' ReDim without Preserve clears all eight entries, indices 0 to 7, and index 0 is never
        ' filled here.
        ReDim PathData.FloatPoints(7)
        fpYさん1 = FreeFile()
        Dim fh雲の条件 As String = AppState.BasePath & "\雲の条件.DAT"
        FileOpen(fpYさん1, fh雲の条件, OpenMode.Input)
        TebanN = 0
        Levelb = 0
        Levelt = 0
        Do Until EOF(fpYさん1)
            nGyou = LineInput(fpYさん1)
            C = nGyou.Replace("""", "")
            先頭文字 = Mid(C, 1, 1)
            If 先頭文字 = ";" Then
            Else
                IMidKey = C.IndexOf("=")
                Key = C.Substring(0, IMidKey)
                KeyValue = C.Substring(IMidKey + 1)
                TebanN = TebanN + 1
                Select Case TebanN
                    ' Example: the 3rd value read becomes the pitch of row 3, and the 10th becomes
                    ' the depth of row 3.
                    Case 1 To 7
                        Levelb = Levelb + 1
                        PathData.FloatPoints(Levelb).X = CSng(KeyValue)
                    Case 8 To 14
                        Levelt = Levelt + 1
                        PathData.FloatPoints(Levelt).Y = CSng(KeyValue)
                End Select
            End If
        Loop
        FileClose(fpYさん1)
        Dim iTenban As Integer
        For iTenban = 1 To 7
            Select Case iTenban
                Case 1
                    ' The Single is turned into text implicitly, so 4.5 shows as "4.5".
                    PitchBox1.Text = PathData.FloatPoints(iTenban).X
                    DepthBox1.Text = PathData.FloatPoints(iTenban).Y
                Case 2
                    PitchBox2.Text = PathData.FloatPoints(iTenban).X
                    DepthBox2.Text = PathData.FloatPoints(iTenban).Y
                Case 3
                    PitchBox3.Text = PathData.FloatPoints(iTenban).X
                    DepthBox3.Text = PathData.FloatPoints(iTenban).Y
                Case 4
                    PitchBox4.Text = PathData.FloatPoints(iTenban).X
                    DepthBox4.Text = PathData.FloatPoints(iTenban).Y
                Case 5
                    PitchBox5.Text = PathData.FloatPoints(iTenban).X
                    DepthBox5.Text = PathData.FloatPoints(iTenban).Y
                Case 6
                    PitchBox6.Text = PathData.FloatPoints(iTenban).X
                    DepthBox6.Text = PathData.FloatPoints(iTenban).Y
                Case 7
                    PitchBox7.Text = PathData.FloatPoints(iTenban).X
                    DepthBox7.Text = PathData.FloatPoints(iTenban).Y
            End Select
        Next
    End Sub

#End Region

#Region "条件の退避と終了"

    ''' <summary>
    ''' Hands six values to PathTools.RewriteDataFile in the order 変数条件 reads them back: Top, Left,
    ''' SelectedRow, RadiusMode, CloudShape, StoredPath. ReplacementValues is shrunk again
    ''' afterwards.
    ''' </summary>
    Private Sub 諸条件退避()
        Dim 項目数 As Short = 6
        Dim fh諸条件 As String = AppState.BasePath & "\諸条件.DAT"
        ReDim AppState.ReplacementValues(項目数)
        AppState.ReplacementValues(1) = CStr(Me.Top)
        AppState.ReplacementValues(2) = CStr(Me.Left)
        AppState.ReplacementValues(3) = CStr(AppState.SelectedRow)
        AppState.ReplacementValues(4) = AppState.RadiusMode
        AppState.ReplacementValues(5) = AppState.CloudShape
        AppState.ReplacementValues(6) = AppState.StoredPath
        PathTools.RewriteDataFile(項目数, fh諸条件)
        ReDim AppState.ReplacementValues(1)
    End Sub

    ''' <summary>
    ''' Fourteen values go out as all seven pitches followed by all seven depths, the order 雲の条件吸い上げ
    ''' reads. For example, entry 9 is the depth of row 2.
    ''' </summary>
    Private Sub 雲の条件退避()
        Dim 番号 As Integer
        Dim 項目数 As Short = 14
        Dim fh雲の条件 As String = AppState.BasePath & "\雲の条件.DAT"
        ReDim AppState.ReplacementValues(項目数)
        番号 = 0
        For iPitch As Integer = 1 To 7
            番号 = 番号 + 1
            AppState.ReplacementValues(番号) = CStr(PathData.FloatPoints(iPitch).X)
        Next
        For iDepth As Integer = 1 To 7
            番号 = 番号 + 1
            AppState.ReplacementValues(番号) = CStr(PathData.FloatPoints(iDepth).Y)
        Next
        PathTools.RewriteDataFile(項目数, fh雲の条件)
        ReDim AppState.ReplacementValues(1)
    End Sub

    ''' <summary>
    ''' Saves both condition files and then disposes the form. Every caller ends the program right
    ''' after this.
    ''' </summary>
    Private Sub 条件退避して閉じる()
        諸条件退避()
        雲の条件退避()
        Dispose()
    End Sub

    ''' <summary>
    ''' Restores the original conditions without closing the form.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        雲の初期化定義ファイル復元処理()
    End Sub

    ''' <summary>
    ''' Deletes the current 雲の条件.DAT before copying, since CopyFile without the overwrite flag
    ''' throws when the target exists. If the original file is missing, the copy throws after the
    ''' current file has already been deleted. Afterwards the box colors, FloatPoints, the boxes and
    ''' ScaleX/ScaleY are all reloaded from the restored file.
    ''' </summary>
    Private Sub 雲の初期化定義ファイル復元処理()
        Dim 存在 As Boolean
        Dim 原本ファイル As String
        Dim 復元ファイル As String
        Dim fh雲の条件 As String = AppState.BasePath & "\雲の条件.DAT"
        存在 = My.Computer.FileSystem.FileExists(fh雲の条件)
        If 存在 Then
            My.Computer.FileSystem.DeleteFile(fh雲の条件)
        End If
        原本ファイル = AppState.BasePath & "\雲の条件（原本）.dat"
        復元ファイル = AppState.BasePath & "\雲の条件.DAT"
        My.Computer.FileSystem.CopyFile(原本ファイル, 復元ファイル)
        入力枠色初期化()
        雲の条件吸い上げ()
        選択段の条件取得()
    End Sub

    ''' <summary>
    ''' Ends without drawing: the work file is copied back unchanged before saving.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        雲の条件マスク退避処理()
    End Sub

    ''' <summary>
    ''' End stops the program at once, so nothing after this call in any caller runs.
    ''' </summary>
    Private Sub 雲の条件マスク退避処理()
        作業ファイル復元()
        条件退避して閉じる()
        End
    End Sub

    ''' <summary>
    ''' Copies JWC_TEMP_Copy.txt line by line over JWC_TEMP.txt, so the output holds only the input
    ''' with nothing drawn. It then writes a three-line end record to 繰り返し確認.txt. Each FreeFile is
    ''' called after the previous file is opened, so the two file numbers differ.
    ''' </summary>
    Private Sub 作業ファイル復元()
        Dim fp確認 As Integer
        Dim Fh読み込み用ファイル名1 As String
        Dim Fp1 As Integer = FreeFile()
        Fh読み込み用ファイル名1 = AppState.BasePath & "\JWC_TEMP_Copy.txt"
        FileOpen(Fp1, Fh読み込み用ファイル名1, OpenMode.Input)
        Dim fh書き込み用ファイル名2 As String
        Dim fp2 As Integer = FreeFile()
        fh書き込み用ファイル名2 = AppState.BasePath & "\JWC_TEMP.txt"
        FileOpen(fp2, fh書き込み用ファイル名2, OpenMode.Output)
        Dim LineData1 As String = ""
        Do Until EOF(Fp1)
            LineData1 = LineInput(Fp1)
            PrintLine(fp2, LineData1)
        Loop
        FileClose(Fp1)
        FileClose(fp2)
        AppState.Caption = AppState.BasePath & "\繰り返し確認.txt"
        fp確認 = FreeFile()
        FileOpen(fp確認, AppState.Caption, OpenMode.Output)
        ' The first line of the end record carries the current local date and time.
        AppState.UserName = "外部変形の終了　----→　" & System.DateTime.Now.ToString
        PrintLine(fp確認, AppState.UserName)
        AppState.UserName = ""
        PrintLine(fp確認, AppState.UserName)
        AppState.UserName = "著作権者　→　山田太郎　2013.1.15"
        PrintLine(fp確認, AppState.UserName)
        FileClose(fp確認)
    End Sub

#End Region

#Region "作図条件の切り替え"

    ''' <summary>
    ''' After loading, any change flips RadiusMode and then sets Checked to match it. Trace: the
    ''' mode is "一定" and the box is checked; the user unchecks it, and the handler sets Checked to
    ''' False (already so, so no new event) and the mode to "比例". A mode other than these two leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub ConstantRadiusCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConstantRadiusCheck.CheckedChanged
        Select Case AppState.StatusText
            Case "起動未完了"
            Case "起動完了"
                Select Case AppState.RadiusMode
                    Case "一定"
                        ConstantRadiusCheck.Checked = False
                        AppState.RadiusMode = "比例"
                    Case "比例"
                        ConstantRadiusCheck.Checked = True
                        AppState.RadiusMode = "一定"
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The same toggle for the shape: "閉る" becomes "開く" and back, with the box ending checked
    ''' exactly when the shape is "閉る".
    ''' </summary>
    Private Sub ClosedCloudCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosedCloudCheck.CheckedChanged
        Select Case AppState.StatusText
            Case "起動未完了"
            Case "起動完了"
                Select Case AppState.CloudShape
                    Case "閉る"
                        AppState.CloudShape = "開く"
                        ClosedCloudCheck.Checked = False
                    Case "開く"
                        AppState.CloudShape = "閉る"
                        ClosedCloudCheck.Checked = True
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The event also fires when this radio loses its check, and the handler sets its own row
    ''' either way.
    ''' </summary>
    Private Sub Row1Radio_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles Row1Radio.CheckedChanged
        If AppState.StatusText = "起動完了" Then
            AppState.SelectedRow = 1
            選択段の条件取得()
        End If
    End Sub

    Private Sub Row2Radio_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles Row2Radio.CheckedChanged
        If AppState.StatusText = "起動完了" Then
            AppState.SelectedRow = 2
            選択段の条件取得()
        End If
    End Sub

    Private Sub Row3Radio_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles Row3Radio.CheckedChanged
        If AppState.StatusText = "起動完了" Then
            AppState.SelectedRow = 3
            選択段の条件取得()
        End If
    End Sub

    Private Sub Row4Radio_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles Row4Radio.CheckedChanged
        If AppState.StatusText = "起動完了" Then
            AppState.SelectedRow = 4
            選択段の条件取得()
        End If
    End Sub

    Private Sub Row5Radio_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles Row5Radio.CheckedChanged
        If AppState.StatusText = "起動完了" Then
            AppState.SelectedRow = 5
            選択段の条件取得()
        End If
    End Sub

    Private Sub Row6Radio_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles Row6Radio.CheckedChanged
        If AppState.StatusText = "起動完了" Then
            AppState.SelectedRow = 6
            選択段の条件取得()
        End If
    End Sub

    Private Sub Row7Radio_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles Row7Radio.CheckedChanged
        If AppState.StatusText = "起動完了" Then
            AppState.SelectedRow = 7
            選択段の条件取得()
        End If
    End Sub

    ''' <summary>
    ''' Drawing and the depth check read only ScaleX and ScaleY, so these are refreshed after every
    ''' row change, edit and reset.
    ''' </summary>
    Private Sub 選択段の条件取得()
        AppState.ScaleX = PathData.FloatPoints(AppState.SelectedRow).X
        AppState.ScaleY = PathData.FloatPoints(AppState.SelectedRow).Y
    End Sub

#End Region

#Region "雲には順序が必要"

    ''' <summary>
    ''' Reverse makes the drawing run through the points in the opposite order.
    ''' </summary>
    Private Sub ReverseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReverseButton.Click
        AppState.DrawDirection = "逆方向"
        雲すけ作図()
    End Sub

    Private Sub DrawButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DrawButton.Click
        AppState.DrawDirection = "正方向"
        雲すけ作図()
    End Sub

    ''' <summary>
    ''' Checks the depth, backs up the work file unless the mode is "置き変えない", reverses the points if
    ''' asked, writes the output, saves the conditions and ends. A depth marked "ＮＧ" returns early
    ''' with the form still open, so the user can confirm the suggested depth with Enter and draw
    ''' again.
    ''' </summary>
    Private Sub 雲すけ作図()
        雲の深さチエック1()
        Dim iKeikaiKaisu As Integer
        Dim sb As Integer
        Select Case AppState.DepthCheck
            Case "ＮＧ"
                Beep()
                Exit Sub
            Case "ＯＫ"
        End Select
        Select Case AppState.PreviousFileMode
            Case "置き変えない"
            Case "置き変える"
                Tempコピー前()
        End Select
        Select Case AppState.DrawDirection
            Case "正方向"
            Case "逆方向"
                ' Example with EndIndex 4: point 1 goes to slot 4, point 2 to slot 3, point 3 to
                ' slot 2 and point 4 to slot 1. The result is then copied back into Positions.
                ReDim PathData.ReversedPositions(AppState.EndIndex)
                For iKeikaiKaisu = 1 To AppState.EndIndex
                    PathData.ReversedPositions(AppState.EndIndex + 1 - iKeikaiKaisu) = PathData.Positions(iKeikaiKaisu)
                Next
                For sb = 1 To AppState.EndIndex
                    PathData.Positions(sb) = PathData.ReversedPositions(sb)
                Next
            Case Else
                ' Any other direction value halts at Stop.
                Stop
        End Select
        作図ファイル書き出し()
        雲の配置方向入れ替える()
        条件退避して閉じる()
        End
    End Sub

    ''' <summary>
    ''' 取得データを数値化1 leaves JWC_TEMP.txt open for append under the file number held in RepeatCount.
    ''' The arcs are appended to it, followed by three closing lines (a "cn0" line, a font line and
    ''' a header with VersionText), and then it is closed. The end record then goes to 繰り返し確認.txt as
    ''' in 作業ファイル復元.
    ''' </summary>
    Private Sub 作図ファイル書き出し()
        取得データを数値化1()
        雲の配置点から点列を求める1()
        AppState.UserName = "cn0 20 30 0 2"
        Dim fp As Integer
        PrintLine(AppState.RepeatCount, AppState.UserName)
        AppState.UserName = "cn " & Chr(34) & "$<ＭＳ ゴシック>  " 'フォントの指定
        PrintLine(AppState.RepeatCount, AppState.UserName)
        AppState.UserName = "h#---  ｊｗｗ雲すけ  (" & AppState.VersionText & ")  by T.Yamada ---"
        PrintLine(AppState.RepeatCount, AppState.UserName)
        FileClose(AppState.RepeatCount)
        AppState.Caption = AppState.BasePath & "\繰り返し確認.txt"
        fp = FreeFile()
        FileOpen(fp, AppState.Caption, OpenMode.Output)

        AppState.UserName = "外部変形の終了　----→　" & System.DateTime.Now.ToString
        PrintLine(fp, AppState.UserName)
        AppState.UserName = ""
        PrintLine(fp, AppState.UserName)
        AppState.UserName = "著作権者　→　山田太郎　2013.1.15"
        PrintLine(fp, AppState.UserName)

        FileClose(fp)
    End Sub

#End Region

#Region "取得データを数値化"

    ''' <summary>
    ''' Reads all of JWC_TEMP_Copy.txt into LineTexts, from index 1 and at most 300 lines. It
    ''' rewrites JWC_TEMP.txt with every line except the "hq" ones and recomputes Notes and
    ''' Threshold from that copy, even when the points came from the previous file. Finally it
    ''' reopens JWC_TEMP.txt for append and leaves it open for the caller.
    ''' </summary>
    Private Sub 取得データを数値化1()
        Dim Levela As Integer
        '最大配置点数
        Dim 最大行数 As Short = 300
        ReDim AppState.LineTexts(最大行数)
        AppState.Caption = AppState.BasePath & "\JWC_TEMP_Copy.txt"
        Dim DataH As String
        Dim Fp読み込み用ファイル番号M As Integer = FreeFile()
        FileOpen(Fp読み込み用ファイル番号M, AppState.Caption, OpenMode.Input)
        Levela = 0
        Do Until EOF(Fp読み込み用ファイル番号M)
            DataH = LineInput(Fp読み込み用ファイル番号M)
            Levela = Levela + 1
            AppState.LineTexts(Levela) = DataH
        Loop
        Dim Data As String()
        Dim LineData1 As String
        Dim LineData2 As String
        Dim GK As Integer
        Dim DataA As String
        Dim DataB As String
        Dim UBi As Integer
        FileClose(Fp読み込み用ファイル番号M)
        ' Shrinks LineTexts to the number of lines actually read.
        ReDim Preserve AppState.LineTexts(Levela)
        AppState.Caption = AppState.BasePath & "\JWC_TEMP.txt"
        AppState.RepeatCount = FreeFile()
        FileOpen(AppState.RepeatCount, AppState.Caption, OpenMode.Output)
        LineData1 = ""
        LineData2 = ""
        For GK = 1 To Levela
            LineData1 = AppState.LineTexts(GK)
            If Mid(LineData1, 1, 2) = "hq" Then
            Else
                PrintLine(AppState.RepeatCount, LineData1)
            End If
            If Mid(LineData1, 1, 2) = "hp" Then
                Data = Split(LineData1, " ")
                DataA = Data(0)
                DataB = Data(1)
                ' Each "hp" line overwrites LastPointX and LastPointY, so they end as the last
                ' point in the file. Val gives 0 for a non-numeric field instead of throwing.
                AppState.LastPointX = Val(Data(2))
                AppState.LastPointY = Val(Data(3))
                UBi = UBound(Data)
            End If
            If Mid(LineData1, 1, 2) = "hs" Then
                ' Removing the "hs" tag and leading blanks makes field 0 the first sample, so the
                ' index below is the hex value itself. For example, "3" picks Data(3), the same
                ' fourth sample that SpeedSamples(4) holds.
                LineData2 = LTrim(Mid(LineData1, 3, Len(LineData1) - 2))
            End If
            If Mid(LineData1, 1, 2) = "lg" Then
                AppState.Notes = UCase(Mid(LineData1, 3, 1))
            End If
        Next
        FileClose(AppState.RepeatCount)
        Data = Split(LineData2, " ")
        Select Case AppState.Notes
            Case "0" To "9"
                AppState.Threshold = Data(Val(AppState.Notes))
            Case "A"
                AppState.Threshold = Data(Val(10))
            Case "B"
                AppState.Threshold = Data(Val(11))
            Case "C"
                AppState.Threshold = Data(Val(12))
            Case "D"
                AppState.Threshold = Data(Val(13))
            Case "E"
                AppState.Threshold = Data(Val(14))
            Case "F"
                AppState.Threshold = Data(Val(15))
        End Select
        AppState.Caption = AppState.BasePath & "\JWC_TEMP.txt"
        AppState.RepeatCount = FreeFile()
        ' Append keeps the copied lines and puts the arc lines after them.
        FileOpen(AppState.RepeatCount, AppState.Caption, OpenMode.Append)
    End Sub

#End Region

#Region "雲の配置点から点列を求める"

    ''' <summary>
    ''' Turns the points into a chain of step ends and writes one "ci" line per step. Pitch and
    ''' depth come from the chosen row via ScaleX and ScaleY, both multiplied by Threshold, and they
    ''' give the full-step radius BaseRadius.
    ''' </summary>
    Private Sub 雲の配置点から点列を求める1()
        Dim strsb As String
        Dim OldSx As Double
        Dim OldSy As Double
        Dim Sx As Double
        Dim xDiff As Double
        Dim strss As String
        Dim Sy As Double
        Dim yDiff As Double
        Dim strsi As String
        Dim m点列 As Integer
        Dim sc As Double
        Dim sa As Double
        Dim strsu As String
        Dim aSita As Double
        Dim Bkakudo As Double
        Dim AKakudo As Double
        Dim x3 As Single
        Dim y3 As Single
        Dim strstr As String
        Dim pik雲ピッチ As Double
        pik雲ピッチ = AppState.ScaleX
        Dim piSyu As Double
        piSyu = AppState.ScaleY
        AppState.StepLength = pik雲ピッチ * AppState.Threshold
        sa = piSyu * AppState.Threshold
        ' The radius of the arc through both ends of a step and its depth apex. With pitch 10,
        ' depth 4 and a scale of 1: StepLength 10, sa 4, sc = √(25+16) = 6.403. The base angle is
        ' atan(4/5) = 38.66°, so aSita = 51.34° and BaseRadius = 6.403/2/cos 51.34° = 5.125. This equals
        ' (h²+s²)/(2s) = (25+16)/8.
        sc = Math.Sqrt(((AppState.StepLength / 2) ^ 2) + (sa ^ 2))
        AKakudo = Math.Atan(sa / (AppState.StepLength / 2))
        Bkakudo = ((AKakudo * 180) / AppState.PiValue)
        aSita = 90 - Bkakudo
        '原雲半径
        AppState.BaseRadius = sc / 2 / Math.Cos((aSita * AppState.PiValue) / 180)
        ' Velocities holds the chain from index 1, so the expanded total must stay within 1000
        ' points.
        ReDim PathData.Velocities(1000)
        '雲には番兵が必要
        If AppState.CloudShape = "開く" Then
        Else
            ' For a closed cloud, the first point is appended at the end so the last step returns
            ' to the start. An open cloud stops at its last point.
            AppState.EndIndex = AppState.EndIndex + 1
            ReDim Preserve PathData.Positions(AppState.EndIndex)
            PathData.Positions(AppState.EndIndex) = PathData.Positions(1)
        End If
        m点列 = 0
        '配置点を「配置点列」に展開する
        Dim CNK As Integer
        Dim po As Integer
        Dim jk As Integer

        ' The first point starts the chain as it is. For each later point, a zero X or Y
        ' difference from the previous one is raised by 1e-9 and written back into Positions. A
        ' segment longer than StepLength goes to PathTools.BuildPath, and the PointCount points it
        ' leaves in PathData.PathPoints are appended; a shorter or equal one adds only the point.
        ' With StepLength 10, (0,0) to (8,6) is exactly 10 and adds one point.
        For CNK = 1 To AppState.EndIndex
            AppState.MinValue = PathData.Positions(CNK).X
            AppState.MaxValue = PathData.Positions(CNK).Y
            If CNK = 1 Then
                Sx = AppState.MinValue
                Sy = AppState.MaxValue
                OldSx = AppState.MinValue
                OldSy = AppState.MaxValue
                m点列 = m点列 + 1
                PathData.Velocities(m点列).DeltaX = AppState.MinValue
                PathData.Velocities(m点列).DeltaY = AppState.MaxValue
            Else
                xDiff = Math.Abs(Sx - AppState.MinValue)
                If xDiff = 0 Then
                    AppState.MinValue = AppState.MinValue + 0.000000001
                    PathData.Positions(CNK).X = AppState.MinValue
                    xDiff = Math.Abs(Sx - AppState.MinValue)
                End If
                yDiff = Math.Abs(Sy - AppState.MaxValue)
                If yDiff = 0 Then
                    AppState.MaxValue = AppState.MaxValue + 0.000000001
                    PathData.Positions(CNK).Y = AppState.MaxValue
                    yDiff = Math.Abs(Sy - AppState.MaxValue)
                End If
                Dim Denominator As Double         '分母
                Denominator = Math.Sqrt((xDiff ^ 2) + (yDiff ^ 2))
                If Denominator > AppState.StepLength Then
                    PathTools.BuildPath(Sx, Sy, AppState.MinValue, AppState.MaxValue)

                    For po = 1 To AppState.PointCount
                        m点列 = m点列 + 1
                        PathData.Velocities(m点列).DeltaX = PathData.PathPoints(po).PointX
                        PathData.Velocities(m点列).DeltaY = PathData.PathPoints(po).PointY
                    Next po
                Else
                    m点列 = m点列 + 1
                    PathData.Velocities(m点列).DeltaX = AppState.MinValue
                    PathData.Velocities(m点列).DeltaY = AppState.MaxValue
                End If
                ' The next segment starts from this point, including any 1e-9 nudge.
                Sx = AppState.MinValue
                Sy = AppState.MaxValue
            End If
        Next CNK
        ' Each pair of neighbouring chain points is one step and one arc, so m chain points give m
        ' - 1 "ci" lines.
        For jk = 1 To m点列
            AppState.MinValue = PathData.Velocities(jk).DeltaX
            AppState.MaxValue = PathData.Velocities(jk).DeltaY
            If jk = 1 Then
                AppState.StepStartX = AppState.MinValue
                AppState.StepStartY = AppState.MaxValue
            Else
                AppState.StepEndX = AppState.MinValue
                AppState.StepEndY = AppState.MaxValue
                AppState.ChordDeltaX = Math.Abs(AppState.StepStartX - AppState.StepEndX)
                ' A zero X change is shifted by a whole unit, not by 1e-9. This affects only this
                ' arc's values. The next step starts from MinValue, not from the shifted StepEndX.
                If AppState.ChordDeltaX = 0 Then
                    AppState.StepEndX = AppState.StepEndX - 1
                    AppState.ChordDeltaX = Math.Abs(AppState.StepStartX - AppState.StepEndX)
                End If
                x3 = AppState.ChordDeltaX ^ 2
                AppState.ChordDeltaY = Math.Abs(AppState.StepStartY - AppState.StepEndY)
                If AppState.ChordDeltaY = 0 Then
                    AppState.StepEndY = AppState.StepEndY - 1
                    AppState.ChordDeltaY = Math.Abs(AppState.StepStartY - AppState.StepEndY)
                End If
                y3 = AppState.ChordDeltaY ^ 2
                ' ChordLength is the straight length of this step after any shift. 雲準の部品作成2 reads
                ' it together with the step's start and end.
                AppState.ChordLength = Math.Sqrt(x3 + y3)
                雲準の部品作成2()
                strss = Str(AppState.ArcCenterX) & " "
                strsi = Str(AppState.ArcCenterY) & " "
                strsb = Str(AppState.ArcRadius) & " "
                strstr = Str(AppState.StartAngle) & " "
                strsu = Str(AppState.EndAngle) & " "
                ' The fields are "ci", centre X, centre Y, radius, start angle and end angle, then
                ' "0 0". Str puts a leading space before non-negative numbers, so fields can be
                ' parted by two spaces.
                AppState.UserName = "ci " & strss & strsi & strsb & strstr & strsu & "0 0"
                PrintLine(AppState.RepeatCount, AppState.UserName)
                AppState.StepStartX = AppState.MinValue
                AppState.StepStartY = AppState.MaxValue
            End If
        Next jk
    End Sub

#End Region

#Region "雲の深さチエック"

    ''' <summary>
    ''' Accepts the chosen row's depth only if it is at most 49.5 % of its pitch and above 0.1.
    ''' Example: pitch 10 gives DepthLimit 4.95 and a suggestion of 4.9. A depth of 5 is then
    ''' refused: the chosen row's depth box gets "4.9", is highlighted and focused, and DepthCheck
    ''' becomes "ＮＧ". The stored depth changes only when the user presses Enter in that box.
    ''' </summary>
    Private Sub 雲の深さチエック1()
        AppState.DepthCheck = "ＯＫ"
        Dim 終了ステータス As MsgBoxResult
        Dim 終了メッセージ As String
        Dim sb As String
        Dim sc雲ピッチ As Double
        Dim sa As String
        Dim sc As String
        Dim 入力枠 As System.Windows.Forms.Control
        Dim 雲ピッチ As Double = AppState.ScaleX
        Dim 雲深さ As Double = AppState.ScaleY
        sc = Str(雲深さ)
        Dim sN As String = "49.5"
        sa = UCase(sN)
        AppState.DepthLimit = CSng(雲ピッチ * (Val(sN) / 100))
        sc雲ピッチ = AppState.DepthLimit
        ' Truncating to one decimal, as in Int(49.5) / 10 = 4.9, keeps the suggested depth at or
        ' below the limit.
        sc雲ピッチ = Int(sc雲ピッチ * 10) / 10
        sb = Str(sc雲ピッチ)
        終了メッセージ = ""
        入力枠 = Me.DepthBox1
        ' If both tests fail, both messages appear and the second sets the same box again.
        If 雲深さ > AppState.DepthLimit Then
            Beep()
            終了メッセージ = 終了メッセージ & "雲の深さは、" & _
            "雲のピッチの " & sa & "％ 以下にして下さい。"
            終了メッセージ = 終了メッセージ & vbCrLf & vbCrLf
            終了メッセージ = 終了メッセージ & _
                "     とりあえず御希望の雲深さを変更します。" & vbCrLf & vbCrLf
            終了メッセージ = 終了メッセージ & _
                "      " & sc & " mm を →" & sb & "mm に設定します。" & vbCrLf & vbCrLf
            終了メッセージ = 終了メッセージ & _
            "『Enter』 キーを押して変更値を確定させた後、作業を継続してください。" & vbCrLf
            終了ステータス = MsgBox(終了メッセージ, , "仮雲深さオーバー")
            Select Case AppState.SelectedRow
                Case 1
                    入力枠 = DepthBox1
                Case 2
                    入力枠 = DepthBox2
                Case 3
                    入力枠 = DepthBox3
                Case 4
                    入力枠 = DepthBox4
                Case 5
                    入力枠 = DepthBox5
                Case 6
                    入力枠 = DepthBox6
                Case 7
                    入力枠 = DepthBox7
            End Select
            入力枠.Text = CStr(sc雲ピッチ)
            入力枠.BackColor = AppState.HighlightColor
            入力枠.Focus()
            AppState.DepthCheck = "ＮＧ"
        End If
        終了メッセージ = ""
        ' Depths read from 雲の条件.DAT skip the 0.55 minimum of the boxes, so this test catches them.
        ' The suggestion offered is the same truncated limit as above.
        If 雲深さ <= 0.1 Then
            Beep()
            終了メッセージ += "雲の深さで、" & _
            "『0.1 mm以下』　は許されません。" & vbCrLf & vbCrLf
            終了メッセージ += "とりあえず御希望の雲深さを変更します。" & vbCrLf & vbCrLf
            終了メッセージ += " " & sc & " mm を →" & sb & "mm に設定します。" & vbCrLf
            終了ステータス = MsgBox(終了メッセージ, , "仮雲深さ不足")
            Select Case AppState.SelectedRow
                Case 1
                    入力枠 = DepthBox1
                Case 2
                    入力枠 = DepthBox2
                Case 3
                    入力枠 = DepthBox3
                Case 4
                    入力枠 = DepthBox4
                Case 5
                    入力枠 = DepthBox5
                Case 6
                    入力枠 = DepthBox6
                Case 7
                    入力枠 = DepthBox7
            End Select
            入力枠.Text = CStr(sc雲ピッチ)
            入力枠.BackColor = AppState.HighlightColor
            入力枠.Focus()
            AppState.DepthCheck = "ＮＧ"
        End If

    End Sub


#End Region

    Private Sub UsePreviousButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UsePreviousButton.Click
        ' Before the first drawing in this folder there is no previous file: only a beep.
        If Not My.Computer.FileSystem.FileExists(AppState.BasePath & "\" & AppState.PreviousFileName) Then
            Beep()
            Exit Sub
        End If
        ' From here on, drawing skips copying the work file to JWC_TEMP_前.txt.
        AppState.PreviousFileMode = "置き変えない"
        Dim Fnam前 As String = AppState.PreviousFileName
        作図条件読み込み処理(Fnam前)
    End Sub

    ''' <summary>
    ''' Copies JWC_TEMP_Copy.txt to JWC_TEMP_前.txt line by line. Output mode replaces any earlier
    ''' content of the target.
    ''' </summary>
    Private Sub Tempコピー前()
        Dim Fh読み込み用ファイル名1 As String
        Dim Fp1 As Integer = FreeFile()
        Fh読み込み用ファイル名1 = AppState.BasePath & "\JWC_TEMP_Copy.txt"
        FileOpen(Fp1, Fh読み込み用ファイル名1, OpenMode.Input)
        Dim fh読み込み用ファイル名2 As String
        Dim fp2 As Integer = FreeFile()
        fh読み込み用ファイル名2 = AppState.BasePath & "\JWC_TEMP_前.txt"
        FileOpen(fp2, fh読み込み用ファイル名2, OpenMode.Output)
        Dim LineData1 As String
        LineData1 = ""
        Do Until EOF(Fp1)
            LineData1 = LineInput(Fp1)

            PrintLine(fp2, LineData1)
        Loop
        FileClose(Fp1)
        FileClose(fp2)
    End Sub

    Private Sub 雲の配置方向入れ替える()

    End Sub

    ''' <summary>
    ''' Picks the radius for this step, then the routine for its direction: pps for a step going
    ''' left and up, pmps left and down, pms2 right and up, and pms right and down. Each routine
    ''' leaves ArcCenterX, ArcCenterY, ArcRadius, StartAngle and EndAngle for the caller.
    ''' </summary>
    Private Sub 雲準の部品作成2()
        Select Case AppState.RadiusMode
            Case "一定"
                AppState.StepRadius = AppState.BaseRadius
            Case "比例"
                ' In 比例 mode the radius shrinks with the chord of this step. A 5-unit chord with
                ' StepLength 10 gives half of BaseRadius. In 一定 mode every arc uses BaseRadius.
                AppState.StepRadius = AppState.BaseRadius * (AppState.ChordLength / AppState.StepLength)
        End Select
        ' The earlier shifts make StepEndX never equal StepStartX and StepEndY never equal StepStartY. So
        ' exactly one of the four routines runs, chosen by the step's X and Y direction.
        If AppState.StepEndX < AppState.StepStartX Then
            If AppState.StepEndY > AppState.StepStartY Then
                pps()
            End If
            If AppState.StepStartY > AppState.StepEndY Then
                pmps()
            End If
        Else

            If AppState.StepEndY > AppState.StepStartY Then
                pms2()
            End If
            If AppState.StepStartY > AppState.StepEndY Then
                pms()
            End If
        End If
    End Sub

#Region "拡張プロシージャLevel以降"
    Private Sub pps()
        ' Half the chord. ChordAngle is the chord's angle from the Y axis in degrees, since
        ' 6.28318/360 converts between radians and degrees.
        AppState.HalfChord = AppState.ChordLength / 2       '↑　二等辺三角形
        AppState.ChordAngle = Math.Atan(AppState.ChordDeltaX / AppState.ChordDeltaY) / 6.28318 * 360
        AppState.ChordComplement = 90 - AppState.ChordAngle
        ' CenterDistance is the distance from the chord midpoint to the centre. Abs keeps the root
        ' real when the radius is shorter than half the chord. With radius 5.125 and half chord 5,
        ' it is √(26.27 − 25) = 1.125.
        AppState.CenterDistance = Math.Sqrt(Math.Abs(AppState.StepRadius ^ 2 - AppState.HalfChord ^ 2))
        ' Half the arc's central angle. The sweep written out is twice this: atan(5/1.125) =
        ' 77.3°, so the sweep is 154.6°. When CenterDistance is 0 the division gives infinity and atan
        ' returns 90°, a half circle.
        AppState.HalfSweep = Math.Atan(AppState.HalfChord / AppState.CenterDistance) / 6.28318 * 360
        AppState.RadiusAngle = AppState.ChordAngle - AppState.HalfSweep
        AppState.RadiusComplement = AppState.ChordComplement - AppState.HalfSweep
        AppState.CenterOffsetX = AppState.StepRadius * Math.Cos(AppState.RadiusAngle * 6.28318 / 360)
        ' In this direction, the centre is offset from the step's start X and its end Y.
        AppState.CenterX = AppState.StepStartX - AppState.CenterOffsetX
        AppState.CenterOffsetY = AppState.StepRadius * Math.Cos(AppState.RadiusComplement * 6.28318 / 360)
        AppState.CenterY = AppState.StepEndY - AppState.CenterOffsetY
        '--------------------------------
        AppState.ArcCenterX = AppState.CenterX
        AppState.ArcCenterY = AppState.CenterY
        AppState.ArcRadius = AppState.StepRadius
        AppState.StartAngle = AppState.RadiusAngle
        ' The end angle is the start angle plus the full sweep, 2 × HalfSweep.
        AppState.EndAngle = AppState.RadiusAngle + AppState.HalfSweep * 2
        '--------------------------------
    End Sub
    ''' <summary>
    ''' Same triangle as pps. Here the centre lies at the end X plus the X offset and at the start Y
    ''' minus the Y offset, and the arc starts at 90° plus RadiusComplement.
    ''' </summary>
    Private Sub pmps()
        AppState.HalfChord = AppState.ChordLength / 2       '↑　二等辺三角形
        AppState.ChordAngle = Math.Atan(AppState.ChordDeltaX / AppState.ChordDeltaY) / 6.28318 * 360
        AppState.ChordComplement = 90 - AppState.ChordAngle
        AppState.CenterDistance = Math.Sqrt(Math.Abs(AppState.StepRadius ^ 2 - AppState.HalfChord ^ 2))
        AppState.HalfSweep = Math.Atan(AppState.HalfChord / AppState.CenterDistance) / 6.28318 * 360
        AppState.RadiusAngle = AppState.ChordAngle - AppState.HalfSweep
        AppState.RadiusComplement = AppState.ChordComplement - AppState.HalfSweep
        AppState.CenterOffsetX = AppState.StepRadius * Math.Cos(AppState.RadiusAngle * 6.28318 / 360)
        AppState.CenterX = AppState.StepEndX + AppState.CenterOffsetX
        AppState.CenterOffsetY = AppState.StepRadius * Math.Cos(AppState.RadiusComplement * 6.28318 / 360)
        AppState.CenterY = AppState.StepStartY - AppState.CenterOffsetY
        '--------------------------------
        AppState.ArcCenterX = AppState.CenterX
        AppState.ArcCenterY = AppState.CenterY
        AppState.ArcRadius = AppState.StepRadius
        AppState.StartAngle = 90 + AppState.RadiusComplement
        AppState.EndAngle = 90 + AppState.RadiusComplement + AppState.HalfSweep * 2
        '--------------------------------
    End Sub
    ''' <summary>
    ''' Same triangle again. The centre lies at the start X plus the X offset and at the end Y plus
    ''' the Y offset, and the arc starts at 180° plus RadiusAngle.
    ''' </summary>
    Private Sub pms()
        AppState.HalfChord = AppState.ChordLength / 2       '↑　二等辺三角形
        AppState.ChordAngle = Math.Atan(AppState.ChordDeltaX / AppState.ChordDeltaY) / 6.28318 * 360
        AppState.ChordComplement = 90 - AppState.ChordAngle
        AppState.CenterDistance = Math.Sqrt(Math.Abs(AppState.StepRadius ^ 2 - AppState.HalfChord ^ 2))
        AppState.HalfSweep = Math.Atan(AppState.HalfChord / AppState.CenterDistance) / 6.28318 * 360
        AppState.RadiusAngle = AppState.ChordAngle - AppState.HalfSweep
        AppState.RadiusComplement = AppState.ChordComplement - AppState.HalfSweep
        AppState.CenterOffsetX = AppState.StepRadius * Math.Cos(AppState.RadiusAngle * 6.28318 / 360)
        AppState.CenterX = AppState.StepStartX + AppState.CenterOffsetX
        AppState.CenterOffsetY = AppState.StepRadius * Math.Cos(AppState.RadiusComplement * 6.28318 / 360)
        AppState.CenterY = AppState.StepEndY + AppState.CenterOffsetY
        '--------------------------------
        AppState.ArcCenterX = AppState.CenterX
        AppState.ArcCenterY = AppState.CenterY
        AppState.ArcRadius = AppState.StepRadius
        AppState.StartAngle = 180 + AppState.RadiusAngle
        AppState.EndAngle = 180 + AppState.RadiusAngle + AppState.HalfSweep * 2
        '--------------------------------
    End Sub

    ''' <summary>
    ''' Both centre offsets are taken from the step's start point, X minus and Y plus.
    ''' </summary>
    Private Sub pms2()
        AppState.HalfChord = AppState.ChordLength / 2       '↑　二等辺三角形
        AppState.ChordAngle = Math.Atan(AppState.ChordDeltaX / AppState.ChordDeltaY) / 6.28318 * 360
        AppState.ChordComplement = 90 - AppState.ChordAngle
        AppState.CenterDistance = Math.Sqrt(Math.Abs(AppState.StepRadius ^ 2 - AppState.HalfChord ^ 2))
        AppState.HalfSweep = Math.Atan(AppState.HalfChord / AppState.CenterDistance) / 6.28318 * 360
        AppState.RadiusAngle = AppState.ChordAngle - AppState.HalfSweep
        AppState.RadiusComplement = AppState.ChordComplement - AppState.HalfSweep
        ' This quadrant uses Sin of RadiusComplement for the X offset, where the other three use Cos of
        ' RadiusAngle. Angles are offset by 270°.
        AppState.CenterOffsetX = AppState.StepRadius * Math.Sin(AppState.RadiusComplement * 6.28318 / 360)
        AppState.CenterX = AppState.StepStartX - AppState.CenterOffsetX
        AppState.CenterOffsetY = AppState.StepRadius * Math.Cos(AppState.RadiusComplement * 6.28318 / 360)
        AppState.CenterY = AppState.StepStartY + AppState.CenterOffsetY
        '--------------------------------
        AppState.ArcCenterX = AppState.CenterX
        AppState.ArcCenterY = AppState.CenterY
        AppState.ArcRadius = AppState.StepRadius
        AppState.StartAngle = 270 + AppState.RadiusComplement
        AppState.EndAngle = 270 + AppState.RadiusComplement + AppState.HalfSweep * 2
        '--------------------------------
    End Sub
#End Region

    Private Sub DepthBox4_TextChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles DepthBox4.TextChanged

    End Sub
End Class

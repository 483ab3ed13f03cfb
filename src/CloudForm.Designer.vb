<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CloudForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CloudForm))
        Me.MainTabControl = New System.Windows.Forms.TabControl
        Me.ConditionsTab = New System.Windows.Forms.TabPage
        Me.DepthBox7 = New System.Windows.Forms.TextBox
        Me.DepthBox6 = New System.Windows.Forms.TextBox
        Me.DepthBox5 = New System.Windows.Forms.TextBox
        Me.DepthBox4 = New System.Windows.Forms.TextBox
        Me.DepthBox3 = New System.Windows.Forms.TextBox
        Me.DepthBox2 = New System.Windows.Forms.TextBox
        Me.DepthBox1 = New System.Windows.Forms.TextBox
        Me.Row7Radio = New System.Windows.Forms.RadioButton
        Me.Row6Radio = New System.Windows.Forms.RadioButton
        Me.Row5Radio = New System.Windows.Forms.RadioButton
        Me.Row4Radio = New System.Windows.Forms.RadioButton
        Me.Row3Radio = New System.Windows.Forms.RadioButton
        Me.Row2Radio = New System.Windows.Forms.RadioButton
        Me.Row1Radio = New System.Windows.Forms.RadioButton
        Me.PitchBox7 = New System.Windows.Forms.TextBox
        Me.PitchBox6 = New System.Windows.Forms.TextBox
        Me.PitchBox5 = New System.Windows.Forms.TextBox
        Me.PitchBox4 = New System.Windows.Forms.TextBox
        Me.PitchBox3 = New System.Windows.Forms.TextBox
        Me.PitchBox2 = New System.Windows.Forms.TextBox
        Me.PitchBox1 = New System.Windows.Forms.TextBox
        Me.DepthLabel = New System.Windows.Forms.Label
        Me.PitchLabel = New System.Windows.Forms.Label
        Me.AssistTab = New System.Windows.Forms.TabPage
        Me.CountLabel = New System.Windows.Forms.Label
        Me.UsePreviousButton = New System.Windows.Forms.Button
        Me.ClosedCloudCheck = New System.Windows.Forms.CheckBox
        Me.ConstantRadiusCheck = New System.Windows.Forms.CheckBox
        Me.PointList = New System.Windows.Forms.ListBox
        Me.InfoTab = New System.Windows.Forms.TabPage
        Me.CopyrightBox = New System.Windows.Forms.TextBox
        Me.ContactTab = New System.Windows.Forms.TabPage
        Me.ContactBox = New System.Windows.Forms.TextBox
        Me.CloudTypeTab = New System.Windows.Forms.TabPage
        Me.SamplePicture = New System.Windows.Forms.PictureBox
        Me.NoteBox = New System.Windows.Forms.TextBox
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.ResetButton = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.ReverseButton = New System.Windows.Forms.Button
        Me.DrawButton = New System.Windows.Forms.Button
        Me.MainTabControl.SuspendLayout()
        Me.ConditionsTab.SuspendLayout()
        Me.AssistTab.SuspendLayout()
        Me.InfoTab.SuspendLayout()
        Me.ContactTab.SuspendLayout()
        Me.CloudTypeTab.SuspendLayout()
        CType(Me.SamplePicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.ConditionsTab)
        Me.MainTabControl.Controls.Add(Me.AssistTab)
        Me.MainTabControl.Controls.Add(Me.InfoTab)
        Me.MainTabControl.Controls.Add(Me.ContactTab)
        Me.MainTabControl.Controls.Add(Me.CloudTypeTab)
        Me.MainTabControl.Location = New System.Drawing.Point(7, 21)
        Me.MainTabControl.Name = "TabControl1"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(344, 105)
        Me.MainTabControl.TabIndex = 0
        '
        'ConditionsTab
        '
        Me.ConditionsTab.Controls.Add(Me.DepthBox7)
        Me.ConditionsTab.Controls.Add(Me.DepthBox6)
        Me.ConditionsTab.Controls.Add(Me.DepthBox5)
        Me.ConditionsTab.Controls.Add(Me.DepthBox4)
        Me.ConditionsTab.Controls.Add(Me.DepthBox3)
        Me.ConditionsTab.Controls.Add(Me.DepthBox2)
        Me.ConditionsTab.Controls.Add(Me.DepthBox1)
        Me.ConditionsTab.Controls.Add(Me.Row7Radio)
        Me.ConditionsTab.Controls.Add(Me.Row6Radio)
        Me.ConditionsTab.Controls.Add(Me.Row5Radio)
        Me.ConditionsTab.Controls.Add(Me.Row4Radio)
        Me.ConditionsTab.Controls.Add(Me.Row3Radio)
        Me.ConditionsTab.Controls.Add(Me.Row2Radio)
        Me.ConditionsTab.Controls.Add(Me.Row1Radio)
        Me.ConditionsTab.Controls.Add(Me.PitchBox7)
        Me.ConditionsTab.Controls.Add(Me.PitchBox6)
        Me.ConditionsTab.Controls.Add(Me.PitchBox5)
        Me.ConditionsTab.Controls.Add(Me.PitchBox4)
        Me.ConditionsTab.Controls.Add(Me.PitchBox3)
        Me.ConditionsTab.Controls.Add(Me.PitchBox2)
        Me.ConditionsTab.Controls.Add(Me.PitchBox1)
        Me.ConditionsTab.Controls.Add(Me.DepthLabel)
        Me.ConditionsTab.Controls.Add(Me.PitchLabel)
        Me.ConditionsTab.Location = New System.Drawing.Point(4, 22)
        Me.ConditionsTab.Name = "TabPage1"
        Me.ConditionsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ConditionsTab.Size = New System.Drawing.Size(336, 79)
        Me.ConditionsTab.TabIndex = 0
        Me.ConditionsTab.Text = "作成条件"
        Me.ConditionsTab.UseVisualStyleBackColor = True
        '
        'DepthBox7
        '
        Me.DepthBox7.Location = New System.Drawing.Point(291, 51)
        Me.DepthBox7.Name = "TextBox14"
        Me.DepthBox7.Size = New System.Drawing.Size(34, 19)
        Me.DepthBox7.TabIndex = 4
        Me.DepthBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DepthBox6
        '
        Me.DepthBox6.Location = New System.Drawing.Point(250, 51)
        Me.DepthBox6.Name = "TextBox12"
        Me.DepthBox6.Size = New System.Drawing.Size(34, 19)
        Me.DepthBox6.TabIndex = 4
        Me.DepthBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DepthBox5
        '
        Me.DepthBox5.Location = New System.Drawing.Point(210, 51)
        Me.DepthBox5.Name = "TextBox10"
        Me.DepthBox5.Size = New System.Drawing.Size(34, 19)
        Me.DepthBox5.TabIndex = 4
        Me.DepthBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DepthBox4
        '
        Me.DepthBox4.Location = New System.Drawing.Point(170, 51)
        Me.DepthBox4.Name = "TextBox8"
        Me.DepthBox4.Size = New System.Drawing.Size(34, 19)
        Me.DepthBox4.TabIndex = 4
        Me.DepthBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DepthBox3
        '
        Me.DepthBox3.Location = New System.Drawing.Point(130, 51)
        Me.DepthBox3.Name = "TextBox6"
        Me.DepthBox3.Size = New System.Drawing.Size(34, 19)
        Me.DepthBox3.TabIndex = 4
        Me.DepthBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DepthBox2
        '
        Me.DepthBox2.Location = New System.Drawing.Point(90, 51)
        Me.DepthBox2.Name = "TextBox4"
        Me.DepthBox2.Size = New System.Drawing.Size(34, 19)
        Me.DepthBox2.TabIndex = 4
        Me.DepthBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DepthBox1
        '
        Me.DepthBox1.Location = New System.Drawing.Point(50, 51)
        Me.DepthBox1.Name = "TextBox2"
        Me.DepthBox1.Size = New System.Drawing.Size(34, 19)
        Me.DepthBox1.TabIndex = 4
        Me.DepthBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Row7Radio
        '
        Me.Row7Radio.AutoSize = True
        Me.Row7Radio.Location = New System.Drawing.Point(296, 10)
        Me.Row7Radio.Name = "RadioButton7"
        Me.Row7Radio.Size = New System.Drawing.Size(29, 16)
        Me.Row7Radio.TabIndex = 3
        Me.Row7Radio.TabStop = True
        Me.Row7Radio.Text = "7"
        Me.Row7Radio.UseVisualStyleBackColor = True
        '
        'Row6Radio
        '
        Me.Row6Radio.AutoSize = True
        Me.Row6Radio.Location = New System.Drawing.Point(255, 10)
        Me.Row6Radio.Name = "RadioButton6"
        Me.Row6Radio.Size = New System.Drawing.Size(29, 16)
        Me.Row6Radio.TabIndex = 3
        Me.Row6Radio.TabStop = True
        Me.Row6Radio.Text = "6"
        Me.Row6Radio.UseVisualStyleBackColor = True
        '
        'Row5Radio
        '
        Me.Row5Radio.AutoSize = True
        Me.Row5Radio.Location = New System.Drawing.Point(215, 10)
        Me.Row5Radio.Name = "RadioButton5"
        Me.Row5Radio.Size = New System.Drawing.Size(29, 16)
        Me.Row5Radio.TabIndex = 3
        Me.Row5Radio.TabStop = True
        Me.Row5Radio.Text = "5"
        Me.Row5Radio.UseVisualStyleBackColor = True
        '
        'Row4Radio
        '
        Me.Row4Radio.AutoSize = True
        Me.Row4Radio.Location = New System.Drawing.Point(175, 10)
        Me.Row4Radio.Name = "RadioButton4"
        Me.Row4Radio.Size = New System.Drawing.Size(29, 16)
        Me.Row4Radio.TabIndex = 3
        Me.Row4Radio.TabStop = True
        Me.Row4Radio.Text = "4"
        Me.Row4Radio.UseVisualStyleBackColor = True
        '
        'Row3Radio
        '
        Me.Row3Radio.AutoSize = True
        Me.Row3Radio.Location = New System.Drawing.Point(135, 10)
        Me.Row3Radio.Name = "RadioButton3"
        Me.Row3Radio.Size = New System.Drawing.Size(29, 16)
        Me.Row3Radio.TabIndex = 3
        Me.Row3Radio.TabStop = True
        Me.Row3Radio.Text = "3"
        Me.Row3Radio.UseVisualStyleBackColor = True
        '
        'Row2Radio
        '
        Me.Row2Radio.AutoSize = True
        Me.Row2Radio.Location = New System.Drawing.Point(95, 10)
        Me.Row2Radio.Name = "RadioButton2"
        Me.Row2Radio.Size = New System.Drawing.Size(29, 16)
        Me.Row2Radio.TabIndex = 3
        Me.Row2Radio.TabStop = True
        Me.Row2Radio.Text = "2"
        Me.Row2Radio.UseVisualStyleBackColor = True
        '
        'Row1Radio
        '
        Me.Row1Radio.AutoSize = True
        Me.Row1Radio.Location = New System.Drawing.Point(55, 10)
        Me.Row1Radio.Name = "RadioButton1"
        Me.Row1Radio.Size = New System.Drawing.Size(29, 16)
        Me.Row1Radio.TabIndex = 3
        Me.Row1Radio.TabStop = True
        Me.Row1Radio.Text = "1"
        Me.Row1Radio.UseVisualStyleBackColor = True
        '
        'PitchBox7
        '
        Me.PitchBox7.Location = New System.Drawing.Point(291, 29)
        Me.PitchBox7.Name = "TextBox13"
        Me.PitchBox7.Size = New System.Drawing.Size(34, 19)
        Me.PitchBox7.TabIndex = 2
        Me.PitchBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PitchBox6
        '
        Me.PitchBox6.Location = New System.Drawing.Point(250, 29)
        Me.PitchBox6.Name = "TextBox11"
        Me.PitchBox6.Size = New System.Drawing.Size(34, 19)
        Me.PitchBox6.TabIndex = 2
        Me.PitchBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PitchBox5
        '
        Me.PitchBox5.Location = New System.Drawing.Point(210, 29)
        Me.PitchBox5.Name = "TextBox9"
        Me.PitchBox5.Size = New System.Drawing.Size(34, 19)
        Me.PitchBox5.TabIndex = 2
        Me.PitchBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PitchBox4
        '
        Me.PitchBox4.Location = New System.Drawing.Point(170, 29)
        Me.PitchBox4.Name = "TextBox7"
        Me.PitchBox4.Size = New System.Drawing.Size(34, 19)
        Me.PitchBox4.TabIndex = 2
        Me.PitchBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PitchBox3
        '
        Me.PitchBox3.Location = New System.Drawing.Point(130, 29)
        Me.PitchBox3.Name = "TextBox5"
        Me.PitchBox3.Size = New System.Drawing.Size(34, 19)
        Me.PitchBox3.TabIndex = 2
        Me.PitchBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PitchBox2
        '
        Me.PitchBox2.Location = New System.Drawing.Point(90, 29)
        Me.PitchBox2.Name = "TextBox3"
        Me.PitchBox2.Size = New System.Drawing.Size(34, 19)
        Me.PitchBox2.TabIndex = 2
        Me.PitchBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PitchBox1
        '
        Me.PitchBox1.BackColor = System.Drawing.Color.White
        Me.PitchBox1.Location = New System.Drawing.Point(50, 29)
        Me.PitchBox1.Name = "TextBox1"
        Me.PitchBox1.Size = New System.Drawing.Size(34, 19)
        Me.PitchBox1.TabIndex = 2
        Me.PitchBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DepthLabel
        '
        Me.DepthLabel.AutoSize = True
        Me.DepthLabel.Location = New System.Drawing.Point(6, 54)
        Me.DepthLabel.Name = "Label2"
        Me.DepthLabel.Size = New System.Drawing.Size(37, 12)
        Me.DepthLabel.TabIndex = 1
        Me.DepthLabel.Text = "雲深さ"
        '
        'PitchLabel
        '
        Me.PitchLabel.AutoSize = True
        Me.PitchLabel.Location = New System.Drawing.Point(6, 32)
        Me.PitchLabel.Name = "Label1"
        Me.PitchLabel.Size = New System.Drawing.Size(42, 12)
        Me.PitchLabel.TabIndex = 0
        Me.PitchLabel.Text = "雲ピッチ"
        '
        'AssistTab
        '
        Me.AssistTab.Controls.Add(Me.CountLabel)
        Me.AssistTab.Controls.Add(Me.UsePreviousButton)
        Me.AssistTab.Controls.Add(Me.ClosedCloudCheck)
        Me.AssistTab.Controls.Add(Me.ConstantRadiusCheck)
        Me.AssistTab.Controls.Add(Me.PointList)
        Me.AssistTab.Location = New System.Drawing.Point(4, 22)
        Me.AssistTab.Name = "TabPage2"
        Me.AssistTab.Padding = New System.Windows.Forms.Padding(3)
        Me.AssistTab.Size = New System.Drawing.Size(336, 79)
        Me.AssistTab.TabIndex = 1
        Me.AssistTab.Text = "作図補助"
        Me.AssistTab.UseVisualStyleBackColor = True
        '
        'CountLabel
        '
        Me.CountLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CountLabel.Location = New System.Drawing.Point(273, 55)
        Me.CountLabel.Name = "Label4"
        Me.CountLabel.Size = New System.Drawing.Size(53, 21)
        Me.CountLabel.TabIndex = 4
        Me.CountLabel.Text = "Label4"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UsePreviousButton
        '
        Me.UsePreviousButton.Location = New System.Drawing.Point(79, 51)
        Me.UsePreviousButton.Name = "Button5"
        Me.UsePreviousButton.Size = New System.Drawing.Size(145, 25)
        Me.UsePreviousButton.TabIndex = 3
        Me.UsePreviousButton.Text = "直前の配置点データを使う"
        Me.UsePreviousButton.UseVisualStyleBackColor = True
        '
        'ClosedCloudCheck
        '
        Me.ClosedCloudCheck.AutoSize = True
        Me.ClosedCloudCheck.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ClosedCloudCheck.Location = New System.Drawing.Point(7, 65)
        Me.ClosedCloudCheck.Name = "CheckBox2"
        Me.ClosedCloudCheck.Size = New System.Drawing.Size(63, 15)
        Me.ClosedCloudCheck.TabIndex = 2
        Me.ClosedCloudCheck.Text = "閉じた雲"
        Me.ClosedCloudCheck.UseVisualStyleBackColor = True
        '
        'ConstantRadiusCheck
        '
        Me.ConstantRadiusCheck.AutoSize = True
        Me.ConstantRadiusCheck.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConstantRadiusCheck.Location = New System.Drawing.Point(7, 50)
        Me.ConstantRadiusCheck.Name = "CheckBox1"
        Me.ConstantRadiusCheck.Size = New System.Drawing.Size(68, 15)
        Me.ConstantRadiusCheck.TabIndex = 1
        Me.ConstantRadiusCheck.Text = "半径一定"
        Me.ConstantRadiusCheck.UseVisualStyleBackColor = True
        '
        'PointList
        '
        Me.PointList.FormattingEnabled = True
        Me.PointList.ItemHeight = 12
        Me.PointList.Location = New System.Drawing.Point(6, 7)
        Me.PointList.Name = "ListBox1"
        Me.PointList.Size = New System.Drawing.Size(324, 40)
        Me.PointList.TabIndex = 0
        '
        'InfoTab
        '
        Me.InfoTab.Controls.Add(Me.CopyrightBox)
        Me.InfoTab.Location = New System.Drawing.Point(4, 22)
        Me.InfoTab.Name = "TabPage3"
        Me.InfoTab.Padding = New System.Windows.Forms.Padding(3)
        Me.InfoTab.Size = New System.Drawing.Size(336, 79)
        Me.InfoTab.TabIndex = 2
        Me.InfoTab.Text = "jww雲すけ"
        Me.InfoTab.UseVisualStyleBackColor = True
        '
        'CopyrightBox
        '
        Me.CopyrightBox.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CopyrightBox.Location = New System.Drawing.Point(6, 6)
        Me.CopyrightBox.Multiline = True
        Me.CopyrightBox.Name = "TextBox15"
        Me.CopyrightBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.CopyrightBox.Size = New System.Drawing.Size(324, 67)
        Me.CopyrightBox.TabIndex = 0
        '
        'ContactTab
        '
        Me.ContactTab.Controls.Add(Me.ContactBox)
        Me.ContactTab.Location = New System.Drawing.Point(4, 22)
        Me.ContactTab.Name = "TabPage4"
        Me.ContactTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ContactTab.Size = New System.Drawing.Size(336, 79)
        Me.ContactTab.TabIndex = 3
        Me.ContactTab.Text = "作者連絡先"
        Me.ContactTab.UseVisualStyleBackColor = True
        '
        'ContactBox
        '
        Me.ContactBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ContactBox.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ContactBox.Location = New System.Drawing.Point(6, 6)
        Me.ContactBox.Multiline = True
        Me.ContactBox.Name = "TextBox16"
        Me.ContactBox.ReadOnly = True
        Me.ContactBox.Size = New System.Drawing.Size(324, 67)
        Me.ContactBox.TabIndex = 0
        Me.ContactBox.Text = "-------------------sampleya 2013 ---------------" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "山田太郎" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ｅメール      taro.yamada@mail.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ホームページ  http" & _
            "://home.example/yamada/" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-------------------サンプル屋 2013 ---------------" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CloudTypeTab
        '
        Me.CloudTypeTab.Controls.Add(Me.SamplePicture)
        Me.CloudTypeTab.Controls.Add(Me.NoteBox)
        Me.CloudTypeTab.Location = New System.Drawing.Point(4, 22)
        Me.CloudTypeTab.Name = "TabPage5"
        Me.CloudTypeTab.Padding = New System.Windows.Forms.Padding(3)
        Me.CloudTypeTab.Size = New System.Drawing.Size(336, 79)
        Me.CloudTypeTab.TabIndex = 4
        Me.CloudTypeTab.Text = "雲の種類"
        Me.CloudTypeTab.UseVisualStyleBackColor = True
        '
        'SamplePicture
        '
        Me.SamplePicture.Image = Global.App.My.Resources.Resources.雲の絵2
        Me.SamplePicture.Location = New System.Drawing.Point(3, 3)
        Me.SamplePicture.Name = "PictureBox2"
        Me.SamplePicture.Size = New System.Drawing.Size(208, 78)
        Me.SamplePicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SamplePicture.TabIndex = 3
        Me.SamplePicture.TabStop = False
        '
        'NoteBox
        '
        Me.NoteBox.Location = New System.Drawing.Point(217, 8)
        Me.NoteBox.Multiline = True
        Me.NoteBox.Name = "TextBox17"
        Me.NoteBox.Size = New System.Drawing.Size(113, 65)
        Me.NoteBox.TabIndex = 2
        Me.NoteBox.Text = "反時計方向に作図した例です。（時計方向だと逆になります）お好きな様に！！"
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(233, 6)
        Me.VersionLabel.Name = "Label3"
        Me.VersionLabel.Size = New System.Drawing.Size(118, 12)
        Me.VersionLabel.TabIndex = 1
        Me.VersionLabel.Text = "2013年01月06日 版"
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(7, 132)
        Me.ResetButton.Name = "Button1"
        Me.ResetButton.Size = New System.Drawing.Size(88, 25)
        Me.ResetButton.TabIndex = 2
        Me.ResetButton.Text = "規定値に戻す"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(111, 132)
        Me.ExitButton.Name = "Button2"
        Me.ExitButton.Size = New System.Drawing.Size(88, 25)
        Me.ExitButton.TabIndex = 3
        Me.ExitButton.Text = "作図せず終了"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'ReverseButton
        '
        Me.ReverseButton.Location = New System.Drawing.Point(205, 132)
        Me.ReverseButton.Name = "Button3"
        Me.ReverseButton.Size = New System.Drawing.Size(48, 25)
        Me.ReverseButton.TabIndex = 4
        Me.ReverseButton.Text = "逆雲"
        Me.ReverseButton.UseVisualStyleBackColor = True
        '
        'DrawButton
        '
        Me.DrawButton.Location = New System.Drawing.Point(259, 132)
        Me.DrawButton.Name = "Button4"
        Me.DrawButton.Size = New System.Drawing.Size(88, 25)
        Me.DrawButton.TabIndex = 5
        Me.DrawButton.Text = "雲すけ作図"
        Me.DrawButton.UseVisualStyleBackColor = True
        '
        'CloudForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(355, 161)
        Me.Controls.Add(Me.DrawButton)
        Me.Controls.Add(Me.ReverseButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.MainTabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "あははっ　簡単!!　jww雲すけ"
        Me.MainTabControl.ResumeLayout(False)
        Me.ConditionsTab.ResumeLayout(False)
        Me.ConditionsTab.PerformLayout()
        Me.AssistTab.ResumeLayout(False)
        Me.AssistTab.PerformLayout()
        Me.InfoTab.ResumeLayout(False)
        Me.InfoTab.PerformLayout()
        Me.ContactTab.ResumeLayout(False)
        Me.ContactTab.PerformLayout()
        Me.CloudTypeTab.ResumeLayout(False)
        Me.CloudTypeTab.PerformLayout()
        CType(Me.SamplePicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents ConditionsTab As System.Windows.Forms.TabPage
    Friend WithEvents AssistTab As System.Windows.Forms.TabPage
    Friend WithEvents InfoTab As System.Windows.Forms.TabPage
    Friend WithEvents ContactTab As System.Windows.Forms.TabPage
    Friend WithEvents DepthBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Row1Radio As System.Windows.Forms.RadioButton
    Friend WithEvents PitchBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DepthLabel As System.Windows.Forms.Label
    Friend WithEvents PitchLabel As System.Windows.Forms.Label
    Friend WithEvents DepthBox7 As System.Windows.Forms.TextBox
    Friend WithEvents DepthBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DepthBox5 As System.Windows.Forms.TextBox
    Friend WithEvents DepthBox4 As System.Windows.Forms.TextBox
    Friend WithEvents DepthBox3 As System.Windows.Forms.TextBox
    Friend WithEvents DepthBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Row7Radio As System.Windows.Forms.RadioButton
    Friend WithEvents Row6Radio As System.Windows.Forms.RadioButton
    Friend WithEvents Row5Radio As System.Windows.Forms.RadioButton
    Friend WithEvents Row4Radio As System.Windows.Forms.RadioButton
    Friend WithEvents Row3Radio As System.Windows.Forms.RadioButton
    Friend WithEvents Row2Radio As System.Windows.Forms.RadioButton
    Friend WithEvents PitchBox7 As System.Windows.Forms.TextBox
    Friend WithEvents PitchBox6 As System.Windows.Forms.TextBox
    Friend WithEvents PitchBox5 As System.Windows.Forms.TextBox
    Friend WithEvents PitchBox4 As System.Windows.Forms.TextBox
    Friend WithEvents PitchBox3 As System.Windows.Forms.TextBox
    Friend WithEvents PitchBox2 As System.Windows.Forms.TextBox
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents ReverseButton As System.Windows.Forms.Button
    Friend WithEvents DrawButton As System.Windows.Forms.Button
    Friend WithEvents ConstantRadiusCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PointList As System.Windows.Forms.ListBox
    Friend WithEvents ClosedCloudCheck As System.Windows.Forms.CheckBox
    Friend WithEvents UsePreviousButton As System.Windows.Forms.Button
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents CopyrightBox As System.Windows.Forms.TextBox
    Friend WithEvents CloudTypeTab As System.Windows.Forms.TabPage
    Friend WithEvents SamplePicture As System.Windows.Forms.PictureBox
    Friend WithEvents NoteBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactBox As System.Windows.Forms.TextBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Setting
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Setting))
        Me.Panel_Out = New System.Windows.Forms.Panel()
        Me.Panel_Main = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Check_03 = New System.Windows.Forms.CheckBox()
        Me.Check_02 = New System.Windows.Forms.CheckBox()
        Me.Check_01 = New System.Windows.Forms.CheckBox()
        Me.Week_07 = New System.Windows.Forms.CheckBox()
        Me.Week_06 = New System.Windows.Forms.CheckBox()
        Me.Week_05 = New System.Windows.Forms.CheckBox()
        Me.Week_04 = New System.Windows.Forms.CheckBox()
        Me.Week_03 = New System.Windows.Forms.CheckBox()
        Me.Week_02 = New System.Windows.Forms.CheckBox()
        Me.Week_01 = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.Button_Ok = New System.Windows.Forms.Button()
        Me.Panel_05 = New System.Windows.Forms.Panel()
        Me.Label_19 = New System.Windows.Forms.Label()
        Me.Text_05 = New System.Windows.Forms.TextBox()
        Me.Label_17 = New System.Windows.Forms.Label()
        Me.Label_16 = New System.Windows.Forms.Label()
        Me.Label_15 = New System.Windows.Forms.Label()
        Me.Label_14 = New System.Windows.Forms.Label()
        Me.Label_13 = New System.Windows.Forms.Label()
        Me.Label_12 = New System.Windows.Forms.Label()
        Me.Label_11 = New System.Windows.Forms.Label()
        Me.Panel_04 = New System.Windows.Forms.Panel()
        Me.Label_18 = New System.Windows.Forms.Label()
        Me.Text_04 = New System.Windows.Forms.TextBox()
        Me.Label_10 = New System.Windows.Forms.Label()
        Me.Label_09 = New System.Windows.Forms.Label()
        Me.Label_07 = New System.Windows.Forms.Label()
        Me.Label_03 = New System.Windows.Forms.Label()
        Me.Panel_03 = New System.Windows.Forms.Panel()
        Me.Label_06 = New System.Windows.Forms.Label()
        Me.Text_03 = New System.Windows.Forms.TextBox()
        Me.Label_04 = New System.Windows.Forms.Label()
        Me.Label_05 = New System.Windows.Forms.Label()
        Me.Panel_02 = New System.Windows.Forms.Panel()
        Me.Text_02 = New System.Windows.Forms.TextBox()
        Me.Label_02 = New System.Windows.Forms.Label()
        Me.Panel_01 = New System.Windows.Forms.Panel()
        Me.Text_01 = New System.Windows.Forms.TextBox()
        Me.Label_01 = New System.Windows.Forms.Label()
        Me.Panel_Title = New System.Windows.Forms.Panel()
        Me.Label_Title = New System.Windows.Forms.Label()
        Me.Panel_Low = New System.Windows.Forms.Panel()
        Me.Folder_01 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel_Out.SuspendLayout()
        Me.Panel_Main.SuspendLayout()
        Me.Panel_05.SuspendLayout()
        Me.Panel_04.SuspendLayout()
        Me.Panel_03.SuspendLayout()
        Me.Panel_02.SuspendLayout()
        Me.Panel_01.SuspendLayout()
        Me.Panel_Title.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Out
        '
        Me.Panel_Out.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Out.Controls.Add(Me.Panel_Main)
        Me.Panel_Out.Controls.Add(Me.Panel_Title)
        Me.Panel_Out.Controls.Add(Me.Panel_Low)
        Me.Panel_Out.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Out.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Out.Name = "Panel_Out"
        Me.Panel_Out.Size = New System.Drawing.Size(440, 500)
        Me.Panel_Out.TabIndex = 104
        '
        'Panel_Main
        '
        Me.Panel_Main.BackColor = System.Drawing.Color.White
        Me.Panel_Main.Controls.Add(Me.Button3)
        Me.Panel_Main.Controls.Add(Me.Check_03)
        Me.Panel_Main.Controls.Add(Me.Check_02)
        Me.Panel_Main.Controls.Add(Me.Check_01)
        Me.Panel_Main.Controls.Add(Me.Week_07)
        Me.Panel_Main.Controls.Add(Me.Week_06)
        Me.Panel_Main.Controls.Add(Me.Week_05)
        Me.Panel_Main.Controls.Add(Me.Week_04)
        Me.Panel_Main.Controls.Add(Me.Week_03)
        Me.Panel_Main.Controls.Add(Me.Week_02)
        Me.Panel_Main.Controls.Add(Me.Week_01)
        Me.Panel_Main.Controls.Add(Me.Button2)
        Me.Panel_Main.Controls.Add(Me.Button1)
        Me.Panel_Main.Controls.Add(Me.Button_Close)
        Me.Panel_Main.Controls.Add(Me.Button_Ok)
        Me.Panel_Main.Controls.Add(Me.Panel_05)
        Me.Panel_Main.Controls.Add(Me.Label_17)
        Me.Panel_Main.Controls.Add(Me.Label_16)
        Me.Panel_Main.Controls.Add(Me.Label_15)
        Me.Panel_Main.Controls.Add(Me.Label_14)
        Me.Panel_Main.Controls.Add(Me.Label_13)
        Me.Panel_Main.Controls.Add(Me.Label_12)
        Me.Panel_Main.Controls.Add(Me.Label_11)
        Me.Panel_Main.Controls.Add(Me.Panel_04)
        Me.Panel_Main.Controls.Add(Me.Label_10)
        Me.Panel_Main.Controls.Add(Me.Label_09)
        Me.Panel_Main.Controls.Add(Me.Label_07)
        Me.Panel_Main.Controls.Add(Me.Label_03)
        Me.Panel_Main.Controls.Add(Me.Panel_03)
        Me.Panel_Main.Controls.Add(Me.Label_04)
        Me.Panel_Main.Controls.Add(Me.Label_05)
        Me.Panel_Main.Controls.Add(Me.Panel_02)
        Me.Panel_Main.Controls.Add(Me.Label_02)
        Me.Panel_Main.Controls.Add(Me.Panel_01)
        Me.Panel_Main.Controls.Add(Me.Label_01)
        Me.Panel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Main.Location = New System.Drawing.Point(0, 52)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(438, 420)
        Me.Panel_Main.TabIndex = 104
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(116, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button3.Location = New System.Drawing.Point(32, 381)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(83, 30)
        Me.Button3.TabIndex = 279
        Me.Button3.TabStop = False
        Me.Button3.Text = "수동백업"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Check_03
        '
        Me.Check_03.AutoSize = True
        Me.Check_03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check_03.Location = New System.Drawing.Point(32, 244)
        Me.Check_03.Name = "Check_03"
        Me.Check_03.Size = New System.Drawing.Size(12, 11)
        Me.Check_03.TabIndex = 278
        Me.Check_03.UseVisualStyleBackColor = True
        '
        'Check_02
        '
        Me.Check_02.AutoSize = True
        Me.Check_02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check_02.Location = New System.Drawing.Point(32, 192)
        Me.Check_02.Name = "Check_02"
        Me.Check_02.Size = New System.Drawing.Size(12, 11)
        Me.Check_02.TabIndex = 277
        Me.Check_02.UseVisualStyleBackColor = True
        '
        'Check_01
        '
        Me.Check_01.AutoSize = True
        Me.Check_01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check_01.Location = New System.Drawing.Point(32, 112)
        Me.Check_01.Name = "Check_01"
        Me.Check_01.Size = New System.Drawing.Size(12, 11)
        Me.Check_01.TabIndex = 276
        Me.Check_01.UseVisualStyleBackColor = True
        '
        'Week_07
        '
        Me.Week_07.AutoSize = True
        Me.Week_07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Week_07.Location = New System.Drawing.Point(255, 304)
        Me.Week_07.Name = "Week_07"
        Me.Week_07.Size = New System.Drawing.Size(12, 11)
        Me.Week_07.TabIndex = 275
        Me.Week_07.UseVisualStyleBackColor = True
        '
        'Week_06
        '
        Me.Week_06.AutoSize = True
        Me.Week_06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Week_06.Location = New System.Drawing.Point(234, 304)
        Me.Week_06.Name = "Week_06"
        Me.Week_06.Size = New System.Drawing.Size(12, 11)
        Me.Week_06.TabIndex = 274
        Me.Week_06.UseVisualStyleBackColor = True
        '
        'Week_05
        '
        Me.Week_05.AutoSize = True
        Me.Week_05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Week_05.Location = New System.Drawing.Point(213, 304)
        Me.Week_05.Name = "Week_05"
        Me.Week_05.Size = New System.Drawing.Size(12, 11)
        Me.Week_05.TabIndex = 273
        Me.Week_05.UseVisualStyleBackColor = True
        '
        'Week_04
        '
        Me.Week_04.AutoSize = True
        Me.Week_04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Week_04.Location = New System.Drawing.Point(192, 304)
        Me.Week_04.Name = "Week_04"
        Me.Week_04.Size = New System.Drawing.Size(12, 11)
        Me.Week_04.TabIndex = 272
        Me.Week_04.UseVisualStyleBackColor = True
        '
        'Week_03
        '
        Me.Week_03.AutoSize = True
        Me.Week_03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Week_03.Location = New System.Drawing.Point(171, 304)
        Me.Week_03.Name = "Week_03"
        Me.Week_03.Size = New System.Drawing.Size(12, 11)
        Me.Week_03.TabIndex = 271
        Me.Week_03.UseVisualStyleBackColor = True
        '
        'Week_02
        '
        Me.Week_02.AutoSize = True
        Me.Week_02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Week_02.Location = New System.Drawing.Point(150, 304)
        Me.Week_02.Name = "Week_02"
        Me.Week_02.Size = New System.Drawing.Size(12, 11)
        Me.Week_02.TabIndex = 270
        Me.Week_02.UseVisualStyleBackColor = True
        '
        'Week_01
        '
        Me.Week_01.AutoSize = True
        Me.Week_01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Week_01.Location = New System.Drawing.Point(129, 304)
        Me.Week_01.Name = "Week_01"
        Me.Week_01.Size = New System.Drawing.Size(12, 11)
        Me.Week_01.TabIndex = 269
        Me.Week_01.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button2.Location = New System.Drawing.Point(365, 63)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(39, 24)
        Me.Button2.TabIndex = 268
        Me.Button2.TabStop = False
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.Enabled = False
        Me.Button1.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button1.Location = New System.Drawing.Point(367, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(39, 24)
        Me.Button1.TabIndex = 267
        Me.Button1.TabStop = False
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button_Close
        '
        Me.Button_Close.BackColor = System.Drawing.Color.FromArgb(CType(CType(116, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.Button_Close.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button_Close.Location = New System.Drawing.Point(366, 381)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(64, 30)
        Me.Button_Close.TabIndex = 266
        Me.Button_Close.TabStop = False
        Me.Button_Close.Text = "닫기"
        Me.Button_Close.UseVisualStyleBackColor = False
        '
        'Button_Ok
        '
        Me.Button_Ok.BackColor = System.Drawing.Color.FromArgb(CType(CType(116, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.Button_Ok.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button_Ok.Location = New System.Drawing.Point(296, 381)
        Me.Button_Ok.Name = "Button_Ok"
        Me.Button_Ok.Size = New System.Drawing.Size(64, 30)
        Me.Button_Ok.TabIndex = 265
        Me.Button_Ok.TabStop = False
        Me.Button_Ok.Text = "확인"
        Me.Button_Ok.UseVisualStyleBackColor = False
        '
        'Panel_05
        '
        Me.Panel_05.BackColor = System.Drawing.Color.White
        Me.Panel_05.Controls.Add(Me.Label_19)
        Me.Panel_05.Controls.Add(Me.Text_05)
        Me.Panel_05.Location = New System.Drawing.Point(202, 338)
        Me.Panel_05.Name = "Panel_05"
        Me.Panel_05.Size = New System.Drawing.Size(67, 22)
        Me.Panel_05.TabIndex = 4
        '
        'Label_19
        '
        Me.Label_19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_19.AutoSize = True
        Me.Label_19.BackColor = System.Drawing.Color.Transparent
        Me.Label_19.ForeColor = System.Drawing.Color.Black
        Me.Label_19.Location = New System.Drawing.Point(48, 5)
        Me.Label_19.Name = "Label_19"
        Me.Label_19.Size = New System.Drawing.Size(17, 12)
        Me.Label_19.TabIndex = 243
        Me.Label_19.Text = "분"
        '
        'Text_05
        '
        Me.Text_05.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_05.BackColor = System.Drawing.Color.White
        Me.Text_05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text_05.ForeColor = System.Drawing.Color.Black
        Me.Text_05.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Text_05.Location = New System.Drawing.Point(6, 6)
        Me.Text_05.MaxLength = 2
        Me.Text_05.Name = "Text_05"
        Me.Text_05.Size = New System.Drawing.Size(39, 14)
        Me.Text_05.TabIndex = 1
        Me.Text_05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_17
        '
        Me.Label_17.AutoSize = True
        Me.Label_17.BackColor = System.Drawing.Color.Transparent
        Me.Label_17.ForeColor = System.Drawing.Color.Black
        Me.Label_17.Location = New System.Drawing.Point(253, 282)
        Me.Label_17.Name = "Label_17"
        Me.Label_17.Size = New System.Drawing.Size(17, 12)
        Me.Label_17.TabIndex = 264
        Me.Label_17.Text = "토"
        '
        'Label_16
        '
        Me.Label_16.AutoSize = True
        Me.Label_16.BackColor = System.Drawing.Color.Transparent
        Me.Label_16.ForeColor = System.Drawing.Color.Black
        Me.Label_16.Location = New System.Drawing.Point(232, 282)
        Me.Label_16.Name = "Label_16"
        Me.Label_16.Size = New System.Drawing.Size(17, 12)
        Me.Label_16.TabIndex = 263
        Me.Label_16.Text = "금"
        '
        'Label_15
        '
        Me.Label_15.AutoSize = True
        Me.Label_15.BackColor = System.Drawing.Color.Transparent
        Me.Label_15.ForeColor = System.Drawing.Color.Black
        Me.Label_15.Location = New System.Drawing.Point(211, 282)
        Me.Label_15.Name = "Label_15"
        Me.Label_15.Size = New System.Drawing.Size(17, 12)
        Me.Label_15.TabIndex = 262
        Me.Label_15.Text = "목"
        '
        'Label_14
        '
        Me.Label_14.AutoSize = True
        Me.Label_14.BackColor = System.Drawing.Color.Transparent
        Me.Label_14.ForeColor = System.Drawing.Color.Black
        Me.Label_14.Location = New System.Drawing.Point(190, 282)
        Me.Label_14.Name = "Label_14"
        Me.Label_14.Size = New System.Drawing.Size(17, 12)
        Me.Label_14.TabIndex = 261
        Me.Label_14.Text = "수"
        '
        'Label_13
        '
        Me.Label_13.AutoSize = True
        Me.Label_13.BackColor = System.Drawing.Color.Transparent
        Me.Label_13.ForeColor = System.Drawing.Color.Black
        Me.Label_13.Location = New System.Drawing.Point(169, 282)
        Me.Label_13.Name = "Label_13"
        Me.Label_13.Size = New System.Drawing.Size(17, 12)
        Me.Label_13.TabIndex = 260
        Me.Label_13.Text = "화"
        '
        'Label_12
        '
        Me.Label_12.AutoSize = True
        Me.Label_12.BackColor = System.Drawing.Color.Transparent
        Me.Label_12.ForeColor = System.Drawing.Color.Black
        Me.Label_12.Location = New System.Drawing.Point(148, 282)
        Me.Label_12.Name = "Label_12"
        Me.Label_12.Size = New System.Drawing.Size(17, 12)
        Me.Label_12.TabIndex = 259
        Me.Label_12.Text = "월"
        '
        'Label_11
        '
        Me.Label_11.AutoSize = True
        Me.Label_11.BackColor = System.Drawing.Color.Transparent
        Me.Label_11.ForeColor = System.Drawing.Color.Black
        Me.Label_11.Location = New System.Drawing.Point(127, 282)
        Me.Label_11.Name = "Label_11"
        Me.Label_11.Size = New System.Drawing.Size(17, 12)
        Me.Label_11.TabIndex = 258
        Me.Label_11.Text = "일"
        '
        'Panel_04
        '
        Me.Panel_04.BackColor = System.Drawing.Color.White
        Me.Panel_04.Controls.Add(Me.Label_18)
        Me.Panel_04.Controls.Add(Me.Text_04)
        Me.Panel_04.Location = New System.Drawing.Point(128, 338)
        Me.Panel_04.Name = "Panel_04"
        Me.Panel_04.Size = New System.Drawing.Size(67, 22)
        Me.Panel_04.TabIndex = 3
        '
        'Label_18
        '
        Me.Label_18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_18.AutoSize = True
        Me.Label_18.BackColor = System.Drawing.Color.Transparent
        Me.Label_18.ForeColor = System.Drawing.Color.Black
        Me.Label_18.Location = New System.Drawing.Point(48, 5)
        Me.Label_18.Name = "Label_18"
        Me.Label_18.Size = New System.Drawing.Size(17, 12)
        Me.Label_18.TabIndex = 243
        Me.Label_18.Text = "시"
        '
        'Text_04
        '
        Me.Text_04.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_04.BackColor = System.Drawing.Color.White
        Me.Text_04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text_04.ForeColor = System.Drawing.Color.Black
        Me.Text_04.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Text_04.Location = New System.Drawing.Point(6, 6)
        Me.Text_04.MaxLength = 2
        Me.Text_04.Name = "Text_04"
        Me.Text_04.Size = New System.Drawing.Size(39, 14)
        Me.Text_04.TabIndex = 1
        Me.Text_04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_10
        '
        Me.Label_10.AutoSize = True
        Me.Label_10.BackColor = System.Drawing.Color.Transparent
        Me.Label_10.ForeColor = System.Drawing.Color.Black
        Me.Label_10.Location = New System.Drawing.Point(50, 344)
        Me.Label_10.Name = "Label_10"
        Me.Label_10.Size = New System.Drawing.Size(65, 12)
        Me.Label_10.TabIndex = 249
        Me.Label_10.Text = "백업 시간 :"
        '
        'Label_09
        '
        Me.Label_09.AutoSize = True
        Me.Label_09.BackColor = System.Drawing.Color.Transparent
        Me.Label_09.ForeColor = System.Drawing.Color.Black
        Me.Label_09.Location = New System.Drawing.Point(50, 304)
        Me.Label_09.Name = "Label_09"
        Me.Label_09.Size = New System.Drawing.Size(65, 12)
        Me.Label_09.TabIndex = 247
        Me.Label_09.Text = "반복 요일 :"
        '
        'Label_07
        '
        Me.Label_07.AutoSize = True
        Me.Label_07.BackColor = System.Drawing.Color.Transparent
        Me.Label_07.ForeColor = System.Drawing.Color.Black
        Me.Label_07.Location = New System.Drawing.Point(50, 244)
        Me.Label_07.Name = "Label_07"
        Me.Label_07.Size = New System.Drawing.Size(85, 12)
        Me.Label_07.TabIndex = 243
        Me.Label_07.Text = "자동 백업 사용"
        '
        'Label_03
        '
        Me.Label_03.AutoSize = True
        Me.Label_03.BackColor = System.Drawing.Color.Transparent
        Me.Label_03.ForeColor = System.Drawing.Color.Black
        Me.Label_03.Location = New System.Drawing.Point(50, 112)
        Me.Label_03.Name = "Label_03"
        Me.Label_03.Size = New System.Drawing.Size(137, 12)
        Me.Label_03.TabIndex = 242
        Me.Label_03.Text = "최근 변경된 파일만 백업"
        '
        'Panel_03
        '
        Me.Panel_03.BackColor = System.Drawing.Color.White
        Me.Panel_03.Controls.Add(Me.Label_06)
        Me.Panel_03.Controls.Add(Me.Text_03)
        Me.Panel_03.Location = New System.Drawing.Point(127, 146)
        Me.Panel_03.Name = "Panel_03"
        Me.Panel_03.Size = New System.Drawing.Size(144, 22)
        Me.Panel_03.TabIndex = 2
        '
        'Label_06
        '
        Me.Label_06.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_06.AutoSize = True
        Me.Label_06.BackColor = System.Drawing.Color.Transparent
        Me.Label_06.ForeColor = System.Drawing.Color.Black
        Me.Label_06.Location = New System.Drawing.Point(125, 5)
        Me.Label_06.Name = "Label_06"
        Me.Label_06.Size = New System.Drawing.Size(17, 12)
        Me.Label_06.TabIndex = 243
        Me.Label_06.Text = "일"
        '
        'Text_03
        '
        Me.Text_03.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_03.BackColor = System.Drawing.Color.White
        Me.Text_03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text_03.ForeColor = System.Drawing.Color.Black
        Me.Text_03.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Text_03.Location = New System.Drawing.Point(6, 6)
        Me.Text_03.MaxLength = 3
        Me.Text_03.Name = "Text_03"
        Me.Text_03.Size = New System.Drawing.Size(116, 14)
        Me.Text_03.TabIndex = 1
        Me.Text_03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_04
        '
        Me.Label_04.AutoSize = True
        Me.Label_04.BackColor = System.Drawing.Color.Transparent
        Me.Label_04.ForeColor = System.Drawing.Color.Black
        Me.Label_04.Location = New System.Drawing.Point(50, 152)
        Me.Label_04.Name = "Label_04"
        Me.Label_04.Size = New System.Drawing.Size(65, 12)
        Me.Label_04.TabIndex = 240
        Me.Label_04.Text = "변경 기한 :"
        '
        'Label_05
        '
        Me.Label_05.AutoSize = True
        Me.Label_05.BackColor = System.Drawing.Color.Transparent
        Me.Label_05.ForeColor = System.Drawing.Color.Black
        Me.Label_05.Location = New System.Drawing.Point(50, 192)
        Me.Label_05.Name = "Label_05"
        Me.Label_05.Size = New System.Drawing.Size(241, 12)
        Me.Label_05.TabIndex = 238
        Me.Label_05.Text = "백업 폴더에 동일한 파일이 있으면 덮어쓰기"
        '
        'Panel_02
        '
        Me.Panel_02.BackColor = System.Drawing.Color.White
        Me.Panel_02.Controls.Add(Me.Text_02)
        Me.Panel_02.Location = New System.Drawing.Point(106, 64)
        Me.Panel_02.Name = "Panel_02"
        Me.Panel_02.Size = New System.Drawing.Size(260, 22)
        Me.Panel_02.TabIndex = 1
        '
        'Text_02
        '
        Me.Text_02.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_02.BackColor = System.Drawing.Color.White
        Me.Text_02.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text_02.ForeColor = System.Drawing.Color.Black
        Me.Text_02.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Text_02.Location = New System.Drawing.Point(6, 6)
        Me.Text_02.MaxLength = 5
        Me.Text_02.Name = "Text_02"
        Me.Text_02.ReadOnly = True
        Me.Text_02.Size = New System.Drawing.Size(249, 14)
        Me.Text_02.TabIndex = 1
        '
        'Label_02
        '
        Me.Label_02.AutoSize = True
        Me.Label_02.BackColor = System.Drawing.Color.Transparent
        Me.Label_02.ForeColor = System.Drawing.Color.Black
        Me.Label_02.Location = New System.Drawing.Point(30, 70)
        Me.Label_02.Name = "Label_02"
        Me.Label_02.Size = New System.Drawing.Size(65, 12)
        Me.Label_02.TabIndex = 236
        Me.Label_02.Text = "백업 폴더 :"
        '
        'Panel_01
        '
        Me.Panel_01.BackColor = System.Drawing.Color.White
        Me.Panel_01.Controls.Add(Me.Text_01)
        Me.Panel_01.Location = New System.Drawing.Point(106, 34)
        Me.Panel_01.Name = "Panel_01"
        Me.Panel_01.Size = New System.Drawing.Size(260, 22)
        Me.Panel_01.TabIndex = 0
        '
        'Text_01
        '
        Me.Text_01.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_01.BackColor = System.Drawing.Color.White
        Me.Text_01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text_01.ForeColor = System.Drawing.Color.Black
        Me.Text_01.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Text_01.Location = New System.Drawing.Point(6, 6)
        Me.Text_01.MaxLength = 32
        Me.Text_01.Name = "Text_01"
        Me.Text_01.ReadOnly = True
        Me.Text_01.Size = New System.Drawing.Size(249, 14)
        Me.Text_01.TabIndex = 0
        '
        'Label_01
        '
        Me.Label_01.AutoSize = True
        Me.Label_01.BackColor = System.Drawing.Color.Transparent
        Me.Label_01.ForeColor = System.Drawing.Color.Black
        Me.Label_01.Location = New System.Drawing.Point(30, 40)
        Me.Label_01.Name = "Label_01"
        Me.Label_01.Size = New System.Drawing.Size(65, 12)
        Me.Label_01.TabIndex = 235
        Me.Label_01.Text = "원본 폴더 :"
        '
        'Panel_Title
        '
        Me.Panel_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Panel_Title.BackgroundImage = Resource_Messenger.타이틀바
        Me.Panel_Title.Controls.Add(Me.Label_Title)
        Me.Panel_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Title.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Title.Name = "Panel_Title"
        Me.Panel_Title.Size = New System.Drawing.Size(438, 52)
        Me.Panel_Title.TabIndex = 102
        '
        'Label_Title
        '
        Me.Label_Title.AutoSize = True
        Me.Label_Title.BackColor = System.Drawing.Color.Transparent
        Me.Label_Title.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label_Title.ForeColor = System.Drawing.Color.White
        Me.Label_Title.Location = New System.Drawing.Point(4, 7)
        Me.Label_Title.Name = "Label_Title"
        Me.Label_Title.Size = New System.Drawing.Size(57, 12)
        Me.Label_Title.TabIndex = 95
        Me.Label_Title.Text = "백업 설정"
        '
        'Panel_Low
        '
        Me.Panel_Low.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Panel_Low.BackgroundImage = Resource_Messenger.메인화면_하단상태바
        Me.Panel_Low.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Low.Location = New System.Drawing.Point(0, 472)
        Me.Panel_Low.Name = "Panel_Low"
        Me.Panel_Low.Size = New System.Drawing.Size(438, 26)
        Me.Panel_Low.TabIndex = 101
        '
        'Form_Setting
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(440, 500)
        Me.Controls.Add(Me.Panel_Out)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Form_Setting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "백업 설정"
        Me.Panel_Out.ResumeLayout(False)
        Me.Panel_Main.ResumeLayout(False)
        Me.Panel_Main.PerformLayout()
        Me.Panel_05.ResumeLayout(False)
        Me.Panel_05.PerformLayout()
        Me.Panel_04.ResumeLayout(False)
        Me.Panel_04.PerformLayout()
        Me.Panel_03.ResumeLayout(False)
        Me.Panel_03.PerformLayout()
        Me.Panel_02.ResumeLayout(False)
        Me.Panel_02.PerformLayout()
        Me.Panel_01.ResumeLayout(False)
        Me.Panel_01.PerformLayout()
        Me.Panel_Title.ResumeLayout(False)
        Me.Panel_Title.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Out As System.Windows.Forms.Panel
    Friend WithEvents Panel_Title As System.Windows.Forms.Panel
    Friend WithEvents Label_Title As System.Windows.Forms.Label
    Friend WithEvents Panel_Low As System.Windows.Forms.Panel
    Friend WithEvents Panel_Main As System.Windows.Forms.Panel
    Friend WithEvents Panel_02 As System.Windows.Forms.Panel
    Friend WithEvents Text_02 As System.Windows.Forms.TextBox
    Friend WithEvents Label_02 As System.Windows.Forms.Label
    Friend WithEvents Panel_01 As System.Windows.Forms.Panel
    Friend WithEvents Text_01 As System.Windows.Forms.TextBox
    Friend WithEvents Label_01 As System.Windows.Forms.Label
    Friend WithEvents Label_03 As System.Windows.Forms.Label
    Friend WithEvents Panel_03 As System.Windows.Forms.Panel
    Friend WithEvents Text_03 As System.Windows.Forms.TextBox
    Friend WithEvents Label_04 As System.Windows.Forms.Label
    Friend WithEvents Label_05 As System.Windows.Forms.Label
    Friend WithEvents Label_06 As System.Windows.Forms.Label
    Friend WithEvents Label_07 As System.Windows.Forms.Label
    Friend WithEvents Label_10 As System.Windows.Forms.Label
    Friend WithEvents Label_09 As System.Windows.Forms.Label
    Friend WithEvents Panel_05 As System.Windows.Forms.Panel
    Friend WithEvents Label_19 As System.Windows.Forms.Label
    Friend WithEvents Text_05 As System.Windows.Forms.TextBox
    Friend WithEvents Label_17 As System.Windows.Forms.Label
    Friend WithEvents Label_16 As System.Windows.Forms.Label
    Friend WithEvents Label_15 As System.Windows.Forms.Label
    Friend WithEvents Label_14 As System.Windows.Forms.Label
    Friend WithEvents Label_13 As System.Windows.Forms.Label
    Friend WithEvents Label_12 As System.Windows.Forms.Label
    Friend WithEvents Label_11 As System.Windows.Forms.Label
    Friend WithEvents Panel_04 As System.Windows.Forms.Panel
    Friend WithEvents Label_18 As System.Windows.Forms.Label
    Friend WithEvents Text_04 As System.Windows.Forms.TextBox
    Friend WithEvents Folder_01 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents Button_Ok As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Week_07 As System.Windows.Forms.CheckBox
    Friend WithEvents Week_06 As System.Windows.Forms.CheckBox
    Friend WithEvents Week_05 As System.Windows.Forms.CheckBox
    Friend WithEvents Week_04 As System.Windows.Forms.CheckBox
    Friend WithEvents Week_03 As System.Windows.Forms.CheckBox
    Friend WithEvents Week_02 As System.Windows.Forms.CheckBox
    Friend WithEvents Week_01 As System.Windows.Forms.CheckBox
    Friend WithEvents Check_03 As System.Windows.Forms.CheckBox
    Friend WithEvents Check_02 As System.Windows.Forms.CheckBox
    Friend WithEvents Check_01 As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As Button
End Class

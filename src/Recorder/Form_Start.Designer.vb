<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Start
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel_Out = New System.Windows.Forms.Panel()
        Me.Panel_00 = New System.Windows.Forms.Panel()
        Me.Panel_01 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_03 = New System.Windows.Forms.Button()
        Me.Button_01 = New System.Windows.Forms.Button()
        Me.Panel_Title = New System.Windows.Forms.Panel()
        Me.Label_01 = New System.Windows.Forms.Label()
        Me.Timer_01 = New System.Windows.Forms.Timer(Me.components)
        Me.Ux_01 = New Ux_Button()
        Me.Ux_02 = New Ux_Button()
        Me.Panel_Out.SuspendLayout()
        Me.Panel_00.SuspendLayout()
        Me.Panel_01.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel_Title.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Out
        '
        Me.Panel_Out.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Out.Controls.Add(Me.Panel_00)
        Me.Panel_Out.Controls.Add(Me.Panel_Title)
        Me.Panel_Out.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Out.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Out.Name = "Panel_Out"
        Me.Panel_Out.Size = New System.Drawing.Size(280, 105)
        Me.Panel_Out.TabIndex = 104
        '
        'Panel_00
        '
        Me.Panel_00.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Panel_00.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel_00.Controls.Add(Me.Panel_01)
        Me.Panel_00.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_00.Location = New System.Drawing.Point(0, 32)
        Me.Panel_00.Name = "Panel_00"
        Me.Panel_00.Size = New System.Drawing.Size(278, 71)
        Me.Panel_00.TabIndex = 104
        '
        'Panel_01
        '
        Me.Panel_01.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_01.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Panel_01.Controls.Add(Me.Label2)
        Me.Panel_01.Controls.Add(Me.Button1)
        Me.Panel_01.Controls.Add(Me.Panel1)
        Me.Panel_01.Controls.Add(Me.Button_03)
        Me.Panel_01.Controls.Add(Me.Button_01)
        Me.Panel_01.Location = New System.Drawing.Point(0, 0)
        Me.Panel_01.Name = "Panel_01"
        Me.Panel_01.Size = New System.Drawing.Size(278, 72)
        Me.Panel_01.TabIndex = 218
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("맑은 고딕", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(185, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 30)
        Me.Button1.TabIndex = 218
        Me.Button1.Text = "실행"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(278, 32)
        Me.Panel1.TabIndex = 218
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Image = Resource_UI.폴더닫힘
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(247, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 23)
        Me.Label2.TabIndex = 96
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 31)
        Me.Label1.TabIndex = 95
        Me.Label1.Text = ".."
        '
        'Button_03
        '
        Me.Button_03.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Button_03.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_03.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_03.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button_03.FlatAppearance.BorderSize = 0
        Me.Button_03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_03.Font = New System.Drawing.Font("맑은 고딕", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button_03.ForeColor = System.Drawing.Color.White
        Me.Button_03.Location = New System.Drawing.Point(92, 0)
        Me.Button_03.Name = "Button_03"
        Me.Button_03.Size = New System.Drawing.Size(90, 30)
        Me.Button_03.TabIndex = 217
        Me.Button_03.Text = "정지"
        Me.Button_03.UseVisualStyleBackColor = False
        '
        'Button_01
        '
        Me.Button_01.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Button_01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_01.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button_01.FlatAppearance.BorderSize = 0
        Me.Button_01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_01.Font = New System.Drawing.Font("맑은 고딕", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button_01.ForeColor = System.Drawing.Color.White
        Me.Button_01.Location = New System.Drawing.Point(0, 0)
        Me.Button_01.Name = "Button_01"
        Me.Button_01.Size = New System.Drawing.Size(90, 30)
        Me.Button_01.TabIndex = 211
        Me.Button_01.Text = "녹화"
        Me.Button_01.UseVisualStyleBackColor = False
        '
        'Panel_Title
        '
        Me.Panel_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Panel_Title.Controls.Add(Me.Ux_02)
        Me.Panel_Title.Controls.Add(Me.Ux_01)
        Me.Panel_Title.Controls.Add(Me.Label_01)
        Me.Panel_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Title.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Title.Name = "Panel_Title"
        Me.Panel_Title.Size = New System.Drawing.Size(278, 32)
        Me.Panel_Title.TabIndex = 102
        '
        'Label_01
        '
        Me.Label_01.AutoSize = True
        Me.Label_01.BackColor = System.Drawing.Color.Transparent
        Me.Label_01.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label_01.ForeColor = System.Drawing.Color.White
        Me.Label_01.Location = New System.Drawing.Point(8, 10)
        Me.Label_01.Name = "Label_01"
        Me.Label_01.Size = New System.Drawing.Size(119, 12)
        Me.Label_01.TabIndex = 95
        Me.Label_01.Text = "녹화 도구 - [정지됨]"
        '
        'Timer_01
        '
        Me.Timer_01.Interval = 1000
        '
        'Ux_01
        '
        Me.Ux_01.BackColor = System.Drawing.Color.White
        Me.Ux_01.BackgroundImage = Resource_UI.닫기1
        Me.Ux_01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Ux_01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ux_01.Dock = System.Windows.Forms.DockStyle.Right
        Me.Ux_01.ForeColor = System.Drawing.Color.White
        Me.Ux_01.Location = New System.Drawing.Point(246, 0)
        Me.Ux_01.Name = "Ux_01"
        Me.Ux_01.Size = New System.Drawing.Size(32, 32)
        Me.Ux_01.TabIndex = 5
        Me.Ux_01.UxDown = Resource_UI.닫기3
        Me.Ux_01.UxLeave = Resource_UI.닫기1
        Me.Ux_01.UxLock = False
        Me.Ux_01.UxOver = Resource_UI.닫기2
        Me.Ux_01.UxText = ""
        Me.Ux_01.UxUp = Resource_UI.닫기1
        '
        'Ux_02
        '
        Me.Ux_02.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Ux_02.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ux_02.Dock = System.Windows.Forms.DockStyle.Right
        Me.Ux_02.ForeColor = System.Drawing.Color.White
        Me.Ux_02.Location = New System.Drawing.Point(196, 0)
        Me.Ux_02.Name = "Ux_02"
        Me.Ux_02.Size = New System.Drawing.Size(50, 32)
        Me.Ux_02.TabIndex = 6
        Me.Ux_02.UxLock = False
        Me.Ux_02.UxText = "설정"
        '
        'Form_Start
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(280, 105)
        Me.Controls.Add(Me.Panel_Out)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimumSize = New System.Drawing.Size(270, 66)
        Me.Name = "Form_Start"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "녹화 도구"
        Me.TopMost = True
        Me.Panel_Out.ResumeLayout(False)
        Me.Panel_00.ResumeLayout(False)
        Me.Panel_01.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel_Title.ResumeLayout(False)
        Me.Panel_Title.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Out As System.Windows.Forms.Panel
    Friend WithEvents Panel_Title As System.Windows.Forms.Panel
    Friend WithEvents Label_01 As System.Windows.Forms.Label
    Friend WithEvents Ux_01 As Ux_Button
    Friend WithEvents Ux_02 As Ux_Button
    Friend WithEvents Panel_00 As System.Windows.Forms.Panel
    Friend WithEvents Panel_01 As System.Windows.Forms.Panel
    Friend WithEvents Button_03 As System.Windows.Forms.Button
    Friend WithEvents Button_01 As System.Windows.Forms.Button
    Friend WithEvents Timer_01 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button1 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Config))
        Me.Panel_Out = New System.Windows.Forms.Panel()
        Me.Panel_00 = New System.Windows.Forms.Panel()
        Me.Panel_01 = New System.Windows.Forms.Panel()
        Me.Check_01 = New Ux_Check()
        Me.Label_03 = New System.Windows.Forms.Label()
        Me.Panel_02 = New System.Windows.Forms.Panel()
        Me.Text_01 = New System.Windows.Forms.TextBox()
        Me.Button_01 = New System.Windows.Forms.Button()
        Me.Label_02 = New System.Windows.Forms.Label()
        Me.Panel_Title = New System.Windows.Forms.Panel()
        Me.Ux_01 = New Ux_Button()
        Me.Label_01 = New System.Windows.Forms.Label()
        Me.Panel_Out.SuspendLayout()
        Me.Panel_00.SuspendLayout()
        Me.Panel_01.SuspendLayout()
        Me.Panel_02.SuspendLayout()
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
        Me.Panel_Out.Size = New System.Drawing.Size(320, 283)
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
        Me.Panel_00.Size = New System.Drawing.Size(318, 249)
        Me.Panel_00.TabIndex = 104
        '
        'Panel_01
        '
        Me.Panel_01.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Panel_01.Controls.Add(Me.Check_01)
        Me.Panel_01.Controls.Add(Me.Label_03)
        Me.Panel_01.Controls.Add(Me.Panel_02)
        Me.Panel_01.Controls.Add(Me.Button_01)
        Me.Panel_01.Controls.Add(Me.Label_02)
        Me.Panel_01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_01.Location = New System.Drawing.Point(0, 0)
        Me.Panel_01.Name = "Panel_01"
        Me.Panel_01.Size = New System.Drawing.Size(318, 249)
        Me.Panel_01.TabIndex = 218
        '
        'Check_01
        '
        Me.Check_01.BackColor = System.Drawing.Color.White
        Me.Check_01.BackgroundImage = CType(resources.GetObject("Check_01.BackgroundImage"), System.Drawing.Image)
        Me.Check_01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Check_01.ForeColor = System.Drawing.Color.Black
        Me.Check_01.Location = New System.Drawing.Point(11, 88)
        Me.Check_01.MaximumSize = New System.Drawing.Size(15, 15)
        Me.Check_01.MinimumSize = New System.Drawing.Size(15, 15)
        Me.Check_01.Name = "Check_01"
        Me.Check_01.Size = New System.Drawing.Size(15, 15)
        Me.Check_01.TabIndex = 105
        Me.Check_01.UxCheck = False
        '
        'Label_03
        '
        Me.Label_03.AutoSize = True
        Me.Label_03.BackColor = System.Drawing.Color.Transparent
        Me.Label_03.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_03.ForeColor = System.Drawing.Color.White
        Me.Label_03.Location = New System.Drawing.Point(33, 90)
        Me.Label_03.Name = "Label_03"
        Me.Label_03.Size = New System.Drawing.Size(137, 12)
        Me.Label_03.TabIndex = 139
        Me.Label_03.Text = "녹화시 마우스 커서 저장"
        '
        'Panel_02
        '
        Me.Panel_02.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Panel_02.Controls.Add(Me.Text_01)
        Me.Panel_02.Location = New System.Drawing.Point(11, 42)
        Me.Panel_02.Name = "Panel_02"
        Me.Panel_02.Size = New System.Drawing.Size(296, 22)
        Me.Panel_02.TabIndex = 0
        '
        'Text_01
        '
        Me.Text_01.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_01.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Text_01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text_01.ForeColor = System.Drawing.Color.White
        Me.Text_01.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Text_01.Location = New System.Drawing.Point(6, 6)
        Me.Text_01.MaxLength = 0
        Me.Text_01.Name = "Text_01"
        Me.Text_01.Size = New System.Drawing.Size(284, 14)
        Me.Text_01.TabIndex = 1
        Me.Text_01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button_01
        '
        Me.Button_01.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Button_01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_01.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button_01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_01.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Button_01.ForeColor = System.Drawing.Color.White
        Me.Button_01.Location = New System.Drawing.Point(231, 206)
        Me.Button_01.Name = "Button_01"
        Me.Button_01.Size = New System.Drawing.Size(76, 32)
        Me.Button_01.TabIndex = 2
        Me.Button_01.Text = "적용"
        Me.Button_01.UseVisualStyleBackColor = False
        '
        'Label_02
        '
        Me.Label_02.AutoSize = True
        Me.Label_02.BackColor = System.Drawing.Color.Transparent
        Me.Label_02.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label_02.ForeColor = System.Drawing.Color.White
        Me.Label_02.Location = New System.Drawing.Point(8, 16)
        Me.Label_02.Name = "Label_02"
        Me.Label_02.Size = New System.Drawing.Size(69, 12)
        Me.Label_02.TabIndex = 96
        Me.Label_02.Text = "비트 레이트"
        '
        'Panel_Title
        '
        Me.Panel_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Panel_Title.Controls.Add(Me.Ux_01)
        Me.Panel_Title.Controls.Add(Me.Label_01)
        Me.Panel_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Title.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Title.Name = "Panel_Title"
        Me.Panel_Title.Size = New System.Drawing.Size(318, 32)
        Me.Panel_Title.TabIndex = 102
        '
        'Ux_01
        '
        Me.Ux_01.BackColor = System.Drawing.Color.White
        Me.Ux_01.BackgroundImage = Resource_UI.닫기1
        Me.Ux_01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Ux_01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ux_01.Dock = System.Windows.Forms.DockStyle.Right
        Me.Ux_01.ForeColor = System.Drawing.Color.White
        Me.Ux_01.Location = New System.Drawing.Point(286, 0)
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
        'Label_01
        '
        Me.Label_01.AutoSize = True
        Me.Label_01.BackColor = System.Drawing.Color.Transparent
        Me.Label_01.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label_01.ForeColor = System.Drawing.Color.White
        Me.Label_01.Location = New System.Drawing.Point(8, 10)
        Me.Label_01.Name = "Label_01"
        Me.Label_01.Size = New System.Drawing.Size(57, 12)
        Me.Label_01.TabIndex = 95
        Me.Label_01.Text = "환경 설정"
        '
        'Form_Config
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 283)
        Me.Controls.Add(Me.Panel_Out)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(270, 72)
        Me.Name = "Form_Config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "환경 설정"
        Me.TopMost = True
        Me.Panel_Out.ResumeLayout(False)
        Me.Panel_00.ResumeLayout(False)
        Me.Panel_01.ResumeLayout(False)
        Me.Panel_01.PerformLayout()
        Me.Panel_02.ResumeLayout(False)
        Me.Panel_02.PerformLayout()
        Me.Panel_Title.ResumeLayout(False)
        Me.Panel_Title.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Out As System.Windows.Forms.Panel
    Friend WithEvents Panel_Title As System.Windows.Forms.Panel
    Friend WithEvents Label_01 As System.Windows.Forms.Label
    Friend WithEvents Ux_01 As Ux_Button
    Friend WithEvents Panel_00 As System.Windows.Forms.Panel
    Friend WithEvents Panel_01 As System.Windows.Forms.Panel
    Friend WithEvents Label_02 As System.Windows.Forms.Label
    Friend WithEvents Button_01 As System.Windows.Forms.Button
    Friend WithEvents Panel_02 As System.Windows.Forms.Panel
    Friend WithEvents Text_01 As System.Windows.Forms.TextBox
    Friend WithEvents Label_03 As System.Windows.Forms.Label
    Friend WithEvents Check_01 As Ux_Check
End Class

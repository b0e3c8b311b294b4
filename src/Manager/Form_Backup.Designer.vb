<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Backup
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
        Me.Panel_Out = New System.Windows.Forms.Panel()
        Me.Panel_Main = New System.Windows.Forms.Panel()
        Me.Label_00 = New System.Windows.Forms.Label()
        Me.Label_07 = New System.Windows.Forms.Label()
        Me.Label_06 = New System.Windows.Forms.Label()
        Me.Label_05 = New System.Windows.Forms.Label()
        Me.Label_04 = New System.Windows.Forms.Label()
        Me.Label_03 = New System.Windows.Forms.Label()
        Me.Panel_01 = New System.Windows.Forms.Panel()
        Me.Panel_02 = New System.Windows.Forms.Panel()
        Me.Panel_Title = New System.Windows.Forms.Panel()
        Me.Label_Title = New System.Windows.Forms.Label()
        Me.Panel_Low = New System.Windows.Forms.Panel()
        Me.Panel_Out.SuspendLayout()
        Me.Panel_Main.SuspendLayout()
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
        Me.Panel_Out.Size = New System.Drawing.Size(440, 240)
        Me.Panel_Out.TabIndex = 104
        '
        'Panel_Main
        '
        Me.Panel_Main.BackColor = System.Drawing.Color.White
        Me.Panel_Main.Controls.Add(Me.Label_00)
        Me.Panel_Main.Controls.Add(Me.Label_07)
        Me.Panel_Main.Controls.Add(Me.Label_06)
        Me.Panel_Main.Controls.Add(Me.Label_05)
        Me.Panel_Main.Controls.Add(Me.Label_04)
        Me.Panel_Main.Controls.Add(Me.Label_03)
        Me.Panel_Main.Controls.Add(Me.Panel_01)
        Me.Panel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Main.Location = New System.Drawing.Point(0, 52)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(438, 160)
        Me.Panel_Main.TabIndex = 104
        '
        'Label_00
        '
        Me.Label_00.BackColor = System.Drawing.Color.Transparent
        Me.Label_00.ForeColor = System.Drawing.Color.Black
        Me.Label_00.Location = New System.Drawing.Point(24, 24)
        Me.Label_00.Name = "Label_00"
        Me.Label_00.Size = New System.Drawing.Size(185, 12)
        Me.Label_00.TabIndex = 242
        Me.Label_00.Text = ".."
        '
        'Label_07
        '
        Me.Label_07.BackColor = System.Drawing.Color.Transparent
        Me.Label_07.ForeColor = System.Drawing.Color.Black
        Me.Label_07.Location = New System.Drawing.Point(227, 24)
        Me.Label_07.Name = "Label_07"
        Me.Label_07.Size = New System.Drawing.Size(187, 12)
        Me.Label_07.TabIndex = 241
        Me.Label_07.Text = ".."
        Me.Label_07.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label_06
        '
        Me.Label_06.BackColor = System.Drawing.Color.Transparent
        Me.Label_06.ForeColor = System.Drawing.Color.Black
        Me.Label_06.Location = New System.Drawing.Point(104, 110)
        Me.Label_06.Name = "Label_06"
        Me.Label_06.Size = New System.Drawing.Size(310, 12)
        Me.Label_06.TabIndex = 240
        Me.Label_06.Text = ".."
        Me.Label_06.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label_05
        '
        Me.Label_05.AutoSize = True
        Me.Label_05.BackColor = System.Drawing.Color.Transparent
        Me.Label_05.ForeColor = System.Drawing.Color.Black
        Me.Label_05.Location = New System.Drawing.Point(24, 110)
        Me.Label_05.Name = "Label_05"
        Me.Label_05.Size = New System.Drawing.Size(65, 12)
        Me.Label_05.TabIndex = 239
        Me.Label_05.Text = "대상 파일 :"
        '
        'Label_04
        '
        Me.Label_04.BackColor = System.Drawing.Color.Transparent
        Me.Label_04.ForeColor = System.Drawing.Color.Black
        Me.Label_04.Location = New System.Drawing.Point(104, 80)
        Me.Label_04.Name = "Label_04"
        Me.Label_04.Size = New System.Drawing.Size(310, 12)
        Me.Label_04.TabIndex = 238
        Me.Label_04.Text = ".."
        Me.Label_04.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label_03
        '
        Me.Label_03.AutoSize = True
        Me.Label_03.BackColor = System.Drawing.Color.Transparent
        Me.Label_03.ForeColor = System.Drawing.Color.Black
        Me.Label_03.Location = New System.Drawing.Point(24, 80)
        Me.Label_03.Name = "Label_03"
        Me.Label_03.Size = New System.Drawing.Size(65, 12)
        Me.Label_03.TabIndex = 237
        Me.Label_03.Text = "진행 상황 :"
        '
        'Panel_01
        '
        Me.Panel_01.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Panel_01.Controls.Add(Me.Panel_02)
        Me.Panel_01.Location = New System.Drawing.Point(24, 49)
        Me.Panel_01.Name = "Panel_01"
        Me.Panel_01.Size = New System.Drawing.Size(390, 12)
        Me.Panel_01.TabIndex = 0
        '
        'Panel_02
        '
        Me.Panel_02.BackColor = System.Drawing.Color.YellowGreen
        Me.Panel_02.Location = New System.Drawing.Point(0, 0)
        Me.Panel_02.Name = "Panel_02"
        Me.Panel_02.Size = New System.Drawing.Size(390, 12)
        Me.Panel_02.TabIndex = 243
        '
        'Panel_Title
        '
        Me.Panel_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Panel_Title.BackgroundImage = Global.Resource_Messenger.타이틀바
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
        Me.Label_Title.Size = New System.Drawing.Size(69, 12)
        Me.Label_Title.TabIndex = 95
        Me.Label_Title.Text = "데이터 백업"
        '
        'Panel_Low
        '
        Me.Panel_Low.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.Panel_Low.BackgroundImage = Global.Resource_Messenger.메인화면_하단상태바
        Me.Panel_Low.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Low.Location = New System.Drawing.Point(0, 212)
        Me.Panel_Low.Name = "Panel_Low"
        Me.Panel_Low.Size = New System.Drawing.Size(438, 26)
        Me.Panel_Low.TabIndex = 101
        '
        'Form_Backup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(440, 240)
        Me.Controls.Add(Me.Panel_Out)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "Form_Backup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "데이터 백업"
        Me.Panel_Out.ResumeLayout(False)
        Me.Panel_Main.ResumeLayout(False)
        Me.Panel_Main.PerformLayout()
        Me.Panel_01.ResumeLayout(False)
        Me.Panel_Title.ResumeLayout(False)
        Me.Panel_Title.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_Out As Panel
    Friend WithEvents Panel_Title As Panel
    Friend WithEvents Label_Title As Label
    Friend WithEvents Panel_Low As Panel
    Friend WithEvents Panel_Main As Panel
    Friend WithEvents Panel_01 As Panel
    Friend WithEvents Label_06 As Label
    Friend WithEvents Label_05 As Label
    Friend WithEvents Label_04 As Label
    Friend WithEvents Label_03 As Label
    Friend WithEvents Label_07 As Label
    Friend WithEvents Panel_02 As Panel
    Friend WithEvents Label_00 As Label
End Class

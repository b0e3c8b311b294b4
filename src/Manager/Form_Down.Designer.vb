<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Down
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Down))
        Me.Label_Title = New System.Windows.Forms.Label()
        Me.Panel_OutLine = New System.Windows.Forms.Panel()
        Me.Panel_Main = New System.Windows.Forms.Panel()
        Me.DownloaderLabel1 = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.DownloaderLabel2 = New System.Windows.Forms.Label()
        Me.PictureBox_Title = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel_OutLine.SuspendLayout()
        Me.Panel_Main.SuspendLayout()
        CType(Me.PictureBox_Title, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_Title
        '
        Me.Label_Title.AutoSize = True
        Me.Label_Title.BackColor = System.Drawing.Color.MediumAquamarine
        Me.Label_Title.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label_Title.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label_Title.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label_Title.Location = New System.Drawing.Point(11, 5)
        Me.Label_Title.Name = "Label_Title"
        Me.Label_Title.Size = New System.Drawing.Size(147, 15)
        Me.Label_Title.TabIndex = 95
        Me.Label_Title.Text = "quarivio 투게더 다운로드"
        '
        'Panel_OutLine
        '
        Me.Panel_OutLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_OutLine.Controls.Add(Me.Label1)
        Me.Panel_OutLine.Controls.Add(Me.Panel_Main)
        Me.Panel_OutLine.Controls.Add(Me.Label_Title)
        Me.Panel_OutLine.Controls.Add(Me.PictureBox_Title)
        Me.Panel_OutLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_OutLine.Location = New System.Drawing.Point(0, 0)
        Me.Panel_OutLine.Name = "Panel_OutLine"
        Me.Panel_OutLine.Size = New System.Drawing.Size(365, 133)
        Me.Panel_OutLine.TabIndex = 99
        '
        'Panel_Main
        '
        Me.Panel_Main.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Main.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel_Main.Controls.Add(Me.Label2)
        Me.Panel_Main.Controls.Add(Me.DownloaderLabel1)
        Me.Panel_Main.Controls.Add(Me.ProgressBar)
        Me.Panel_Main.Controls.Add(Me.DownloaderLabel2)
        Me.Panel_Main.Location = New System.Drawing.Point(0, 23)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(365, 108)
        Me.Panel_Main.TabIndex = 98
        '
        'DownloaderLabel1
        '
        Me.DownloaderLabel1.AutoSize = True
        Me.DownloaderLabel1.BackColor = System.Drawing.Color.Transparent
        Me.DownloaderLabel1.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.DownloaderLabel1.ForeColor = System.Drawing.Color.Black
        Me.DownloaderLabel1.Location = New System.Drawing.Point(18, 18)
        Me.DownloaderLabel1.Name = "DownloaderLabel1"
        Me.DownloaderLabel1.Size = New System.Drawing.Size(298, 15)
        Me.DownloaderLabel1.TabIndex = 1
        Me.DownloaderLabel1.Text = "투게더 서버 업데이트를 위해 파일을 다운로드 합니다."
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.SystemColors.Info
        Me.ProgressBar.Location = New System.Drawing.Point(21, 45)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(326, 15)
        Me.ProgressBar.TabIndex = 0
        '
        'DownloaderLabel2
        '
        Me.DownloaderLabel2.BackColor = System.Drawing.Color.Transparent
        Me.DownloaderLabel2.Font = New System.Drawing.Font("맑은 고딕", 9.0!)
        Me.DownloaderLabel2.ForeColor = System.Drawing.Color.Black
        Me.DownloaderLabel2.Location = New System.Drawing.Point(19, 73)
        Me.DownloaderLabel2.Name = "DownloaderLabel2"
        Me.DownloaderLabel2.Size = New System.Drawing.Size(328, 26)
        Me.DownloaderLabel2.TabIndex = 9
        '
        'PictureBox_Title
        '
        Me.PictureBox_Title.BackColor = System.Drawing.Color.MediumAquamarine
        Me.PictureBox_Title.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox_Title.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_Title.Name = "PictureBox_Title"
        Me.PictureBox_Title.Size = New System.Drawing.Size(363, 23)
        Me.PictureBox_Title.TabIndex = 94
        Me.PictureBox_Title.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.ForeColor = System.Drawing.Color.Black
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 20
        Me.ToolTip1.ShowAlways = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.MediumAquamarine
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(345, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 15)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "X"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("맑은 고딕", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(277, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 26)
        Me.Label2.TabIndex = 10
        '
        'Form_Down
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(365, 133)
        Me.Controls.Add(Me.Panel_OutLine)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Down"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "이지에듀투게더 업데이트"
        Me.TopMost = True
        Me.Panel_OutLine.ResumeLayout(False)
        Me.Panel_OutLine.PerformLayout()
        Me.Panel_Main.ResumeLayout(False)
        Me.Panel_Main.PerformLayout()
        CType(Me.PictureBox_Title, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents DownloaderLabel1 As System.Windows.Forms.Label
    Friend WithEvents DownloaderLabel2 As System.Windows.Forms.Label
    Friend WithEvents Label_Title As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Title As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Main As System.Windows.Forms.Panel
    Friend WithEvents Panel_OutLine As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class

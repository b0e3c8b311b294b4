<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_MessageBox
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_MessageBox))
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel_OutLine = New System.Windows.Forms.Panel()
        Me.Panel_Main = New System.Windows.Forms.Panel()
        Me.LinkLabel_Ok = New System.Windows.Forms.LinkLabel()
        Me.Ok_Button = New System.Windows.Forms.PictureBox()
        Me.Description_Label2 = New System.Windows.Forms.Label()
        Me.Description_Label1 = New System.Windows.Forms.Label()
        Me.PictureBox_Close = New System.Windows.Forms.PictureBox()
        Me.Label_Title = New System.Windows.Forms.Label()
        Me.PictureBox_Title = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel_OutLine.SuspendLayout()
        Me.Panel_Main.SuspendLayout()
        CType(Me.Ok_Button, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Close, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Title, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer
        '
        '
        'Panel_OutLine
        '
        Me.Panel_OutLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_OutLine.Controls.Add(Me.Panel_Main)
        Me.Panel_OutLine.Controls.Add(Me.PictureBox_Close)
        Me.Panel_OutLine.Controls.Add(Me.Label_Title)
        Me.Panel_OutLine.Controls.Add(Me.PictureBox_Title)
        Me.Panel_OutLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_OutLine.Location = New System.Drawing.Point(0, 0)
        Me.Panel_OutLine.Name = "Panel_OutLine"
        Me.Panel_OutLine.Size = New System.Drawing.Size(471, 113)
        Me.Panel_OutLine.TabIndex = 102
        '
        'Panel_Main
        '
        Me.Panel_Main.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel_Main.BackgroundImage = Global.Resource_Messenger.알림창_배경
        Me.Panel_Main.Controls.Add(Me.LinkLabel_Ok)
        Me.Panel_Main.Controls.Add(Me.Ok_Button)
        Me.Panel_Main.Controls.Add(Me.Description_Label2)
        Me.Panel_Main.Controls.Add(Me.Description_Label1)
        Me.Panel_Main.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Main.Location = New System.Drawing.Point(0, 23)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(469, 88)
        Me.Panel_Main.TabIndex = 98
        '
        'LinkLabel_Ok
        '
        Me.LinkLabel_Ok.ActiveLinkColor = System.Drawing.Color.DimGray
        Me.LinkLabel_Ok.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel_Ok.AutoSize = True
        Me.LinkLabel_Ok.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel_Ok.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LinkLabel_Ok.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LinkLabel_Ok.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel_Ok.Location = New System.Drawing.Point(432, 65)
        Me.LinkLabel_Ok.Name = "LinkLabel_Ok"
        Me.LinkLabel_Ok.Size = New System.Drawing.Size(29, 19)
        Me.LinkLabel_Ok.TabIndex = 112
        Me.LinkLabel_Ok.TabStop = True
        Me.LinkLabel_Ok.Text = "확인"
        Me.LinkLabel_Ok.UseCompatibleTextRendering = True
        '
        'Ok_Button
        '
        Me.Ok_Button.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ok_Button.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ok_Button.Image = Global.Resource_Messenger.확인
        Me.Ok_Button.Location = New System.Drawing.Point(416, 62)
        Me.Ok_Button.Name = "Ok_Button"
        Me.Ok_Button.Size = New System.Drawing.Size(16, 16)
        Me.Ok_Button.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Ok_Button.TabIndex = 111
        Me.Ok_Button.TabStop = False
        '
        'Description_Label2
        '
        Me.Description_Label2.BackColor = System.Drawing.Color.Transparent
        Me.Description_Label2.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Description_Label2.ForeColor = System.Drawing.Color.Black
        Me.Description_Label2.Location = New System.Drawing.Point(7, 34)
        Me.Description_Label2.Name = "Description_Label2"
        Me.Description_Label2.Size = New System.Drawing.Size(436, 26)
        Me.Description_Label2.TabIndex = 107
        Me.Description_Label2.Text = ".."
        '
        'Description_Label1
        '
        Me.Description_Label1.BackColor = System.Drawing.Color.Transparent
        Me.Description_Label1.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Description_Label1.ForeColor = System.Drawing.Color.Black
        Me.Description_Label1.Location = New System.Drawing.Point(7, 11)
        Me.Description_Label1.Name = "Description_Label1"
        Me.Description_Label1.Size = New System.Drawing.Size(451, 19)
        Me.Description_Label1.TabIndex = 106
        Me.Description_Label1.Text = ".."
        '
        'PictureBox_Close
        '
        Me.PictureBox_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Close.Image = Global.Resource_Messenger.닫기1
        Me.PictureBox_Close.Location = New System.Drawing.Point(451, 3)
        Me.PictureBox_Close.Name = "PictureBox_Close"
        Me.PictureBox_Close.Size = New System.Drawing.Size(15, 15)
        Me.PictureBox_Close.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox_Close.TabIndex = 97
        Me.PictureBox_Close.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_Close, "닫기")
        '
        'Label_Title
        '
        Me.Label_Title.BackColor = System.Drawing.Color.Transparent
        Me.Label_Title.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label_Title.ForeColor = System.Drawing.Color.Black
        Me.Label_Title.Location = New System.Drawing.Point(4, 5)
        Me.Label_Title.Name = "Label_Title"
        Me.Label_Title.Size = New System.Drawing.Size(287, 15)
        Me.Label_Title.TabIndex = 95
        '
        'PictureBox_Title
        '
        Me.PictureBox_Title.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Title.BackgroundImage = Global.Resource_Messenger.타이틀바
        Me.PictureBox_Title.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Title.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_Title.Name = "PictureBox_Title"
        Me.PictureBox_Title.Size = New System.Drawing.Size(469, 23)
        Me.PictureBox_Title.TabIndex = 94
        Me.PictureBox_Title.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 100
        '
        'Form_MessageBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(471, 113)
        Me.Controls.Add(Me.Panel_OutLine)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_MessageBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = ".."
        Me.Panel_OutLine.ResumeLayout(False)
        Me.Panel_OutLine.PerformLayout()
        Me.Panel_Main.ResumeLayout(False)
        Me.Panel_Main.PerformLayout()
        CType(Me.Ok_Button, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Close, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Title, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Panel_OutLine As System.Windows.Forms.Panel
    Friend WithEvents Panel_Main As System.Windows.Forms.Panel
    Friend WithEvents PictureBox_Close As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Title As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Title As System.Windows.Forms.PictureBox
    Friend WithEvents Description_Label2 As System.Windows.Forms.Label
    Friend WithEvents Description_Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LinkLabel_Ok As System.Windows.Forms.LinkLabel
    Friend WithEvents Ok_Button As PictureBox
End Class

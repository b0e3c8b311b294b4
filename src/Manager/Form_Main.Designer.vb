<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.PictureBox_Min = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Close = New System.Windows.Forms.PictureBox()
        Me.Panel_Main = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Tschool = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.시도 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ipTextBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label_Status = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.sButton = New System.Windows.Forms.Button()
        Me.eButton = New System.Windows.Forms.Button()
        Me.Ok_Button = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button_Backup = New System.Windows.Forms.Button()
        Me.Button_Setting = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.AutoStartCheck = New System.Windows.Forms.CheckBox()
        Me.CheckBoxT = New System.Windows.Forms.CheckBox()
        Me.CheckBoxF = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DownloaderLabel1 = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.Downlabel = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel_Main.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(760, 30)
        Me.PictureBox2.BackgroundImage = Resource_Messenger.타이틀바
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(8, 7)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.Image = Resource_Messenger.타이틀아이콘
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(690, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(20, 16)
        Me.Label30.Text = "_"
        '
        'PictureBox_Min
        '
        Me.PictureBox_Min.Location = New System.Drawing.Point(715, 8)
        Me.PictureBox_Min.Name = "PictureBox_Min"
        Me.PictureBox_Min.Size = New System.Drawing.Size(15, 15)
        Me.PictureBox_Min.Image = Resource_Messenger.최소화1
        '
        'PictureBox_Close
        '
        Me.PictureBox_Close.Location = New System.Drawing.Point(737, 8)
        Me.PictureBox_Close.Name = "PictureBox_Close"
        Me.PictureBox_Close.Size = New System.Drawing.Size(15, 15)
        Me.PictureBox_Close.Image = Resource_Messenger.닫기1
        '
        'Panel_Main
        '
        Me.Panel_Main.Controls.Add(Me.Panel1)
        Me.Panel_Main.Controls.Add(Me.Button14)
        Me.Panel_Main.Controls.Add(Me.Button8)
        Me.Panel_Main.Controls.Add(Me.Label24)
        Me.Panel_Main.Controls.Add(Me.CheckBoxF)
        Me.Panel_Main.Controls.Add(Me.CheckBoxT)
        Me.Panel_Main.Controls.Add(Me.AutoStartCheck)
        Me.Panel_Main.Controls.Add(Me.Label14)
        Me.Panel_Main.Controls.Add(Me.Button5)
        Me.Panel_Main.Controls.Add(Me.Button12)
        Me.Panel_Main.Controls.Add(Me.Button6)
        Me.Panel_Main.Controls.Add(Me.Button1)
        Me.Panel_Main.Controls.Add(Me.Button_Setting)
        Me.Panel_Main.Controls.Add(Me.Button_Backup)
        Me.Panel_Main.Controls.Add(Me.Button13)
        Me.Panel_Main.Controls.Add(Me.Button11)
        Me.Panel_Main.Controls.Add(Me.Button15)
        Me.Panel_Main.Controls.Add(Me.Button9)
        Me.Panel_Main.Controls.Add(Me.Button16)
        Me.Panel_Main.Controls.Add(Me.Button19)
        Me.Panel_Main.Controls.Add(Me.Ok_Button)
        Me.Panel_Main.Controls.Add(Me.eButton)
        Me.Panel_Main.Controls.Add(Me.sButton)
        Me.Panel_Main.Controls.Add(Me.Label28)
        Me.Panel_Main.Controls.Add(Me.Label27)
        Me.Panel_Main.Controls.Add(Me.Label20)
        Me.Panel_Main.Controls.Add(Me.Label25)
        Me.Panel_Main.Controls.Add(Me.Label26)
        Me.Panel_Main.Controls.Add(Me.Label13)
        Me.Panel_Main.Controls.Add(Me.Label19)
        Me.Panel_Main.Controls.Add(Me.Button10)
        Me.Panel_Main.Controls.Add(Me.Label22)
        Me.Panel_Main.Controls.Add(Me.Label29)
        Me.Panel_Main.Controls.Add(Me.Label_Status)
        Me.Panel_Main.Controls.Add(Me.Label12)
        Me.Panel_Main.Controls.Add(Me.TextBox8)
        Me.Panel_Main.Controls.Add(Me.Label11)
        Me.Panel_Main.Controls.Add(Me.TextBox5)
        Me.Panel_Main.Controls.Add(Me.Label10)
        Me.Panel_Main.Controls.Add(Me.TextBox4)
        Me.Panel_Main.Controls.Add(Me.Label9)
        Me.Panel_Main.Controls.Add(Me.TextBox6)
        Me.Panel_Main.Controls.Add(Me.Label8)
        Me.Panel_Main.Controls.Add(Me.TextBox3)
        Me.Panel_Main.Controls.Add(Me.Label7)
        Me.Panel_Main.Controls.Add(Me.TextBox2)
        Me.Panel_Main.Controls.Add(Me.Label6)
        Me.Panel_Main.Controls.Add(Me.TextBox1)
        Me.Panel_Main.Controls.Add(Me.Label5)
        Me.Panel_Main.Controls.Add(Me.ipTextBox)
        Me.Panel_Main.Controls.Add(Me.Label4)
        Me.Panel_Main.Controls.Add(Me.TextBox7)
        Me.Panel_Main.Controls.Add(Me.Label3)
        Me.Panel_Main.Controls.Add(Me.시도)
        Me.Panel_Main.Controls.Add(Me.Label2)
        Me.Panel_Main.Controls.Add(Me.Tschool)
        Me.Panel_Main.Controls.Add(Me.Label1)
        Me.Panel_Main.Location = New System.Drawing.Point(0, 30)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(760, 490)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 18)
        Me.Label1.Text = "학교명"
        '
        'Tschool
        '
        Me.Tschool.Location = New System.Drawing.Point(125, 12)
        Me.Tschool.Name = "Tschool"
        Me.Tschool.Size = New System.Drawing.Size(240, 23)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 18)
        Me.Label2.Text = "시도"
        '
        '시도
        '
        Me.시도.Location = New System.Drawing.Point(125, 40)
        Me.시도.Name = "시도"
        Me.시도.Size = New System.Drawing.Size(240, 23)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 18)
        Me.Label3.Text = "학교등록번호"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(125, 68)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(240, 23)
        Me.TextBox7.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 18)
        Me.Label4.Text = "서버 IP"
        '
        'ipTextBox
        '
        Me.ipTextBox.Location = New System.Drawing.Point(125, 96)
        Me.ipTextBox.Name = "ipTextBox"
        Me.ipTextBox.Size = New System.Drawing.Size(240, 23)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 18)
        Me.Label5.Text = "DB 연결 문자열"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(125, 124)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(240, 23)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 18)
        Me.Label6.Text = "파일 저장 폴더"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(125, 152)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(240, 23)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 183)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 18)
        Me.Label7.Text = "서비스 포트"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(125, 180)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(240, 23)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 211)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 18)
        Me.Label8.Text = "확장 포트"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(125, 208)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(240, 23)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 239)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 18)
        Me.Label9.Text = "업데이트 URL"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(125, 236)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(240, 23)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 267)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 18)
        Me.Label10.Text = "업데이트 버전"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(125, 264)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(240, 23)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 295)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 18)
        Me.Label11.Text = "관리자 아이디"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(125, 292)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(240, 23)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 323)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 18)
        Me.Label12.Text = "서버 상태"
        '
        'Label_Status
        '
        Me.Label_Status.Location = New System.Drawing.Point(125, 320)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Size = New System.Drawing.Size(240, 23)
        Me.Label_Status.ReadOnly = True
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(370, 71)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(60, 18)
        Me.Label29.Text = "보기"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(370, 15)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(210, 18)
        Me.Label22.Text = "현재상태: 미등록"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(585, 10)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(160, 28)
        Me.Button10.Text = "등록확인"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 352)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(415, 18)
        Me.Label19.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 372)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(415, 18)
        Me.Label13.Text = ""
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(10, 392)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(200, 18)
        Me.Label26.Text = "DB Size :"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(215, 392)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(210, 18)
        Me.Label25.Text = ""
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(10, 412)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(300, 18)
        Me.Label20.Text = ""
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(10, 432)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(740, 18)
        Me.Label27.Text = ""
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(10, 452)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(740, 18)
        Me.Label28.Text = ""
        '
        'sButton
        '
        Me.sButton.Location = New System.Drawing.Point(435, 48)
        Me.sButton.Name = "sButton"
        Me.sButton.Size = New System.Drawing.Size(150, 28)
        Me.sButton.Text = "시작(Start)"
        '
        'eButton
        '
        Me.eButton.Location = New System.Drawing.Point(595, 48)
        Me.eButton.Name = "eButton"
        Me.eButton.Size = New System.Drawing.Size(150, 28)
        Me.eButton.Text = "중지(Stop)"
        '
        'Ok_Button
        '
        Me.Ok_Button.Location = New System.Drawing.Point(435, 82)
        Me.Ok_Button.Name = "Ok_Button"
        Me.Ok_Button.Size = New System.Drawing.Size(150, 28)
        Me.Ok_Button.Text = "설정 저장"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(595, 82)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(150, 28)
        Me.Button19.Text = "DB 연결확인"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(435, 116)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(150, 28)
        Me.Button16.Text = "대기"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(595, 116)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(150, 28)
        Me.Button9.Text = "DB 닫기"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(435, 150)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(150, 28)
        Me.Button15.Text = "테이블 업데이트"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(595, 150)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(150, 28)
        Me.Button11.Text = "서비스 재설치"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(435, 184)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(150, 28)
        Me.Button13.Text = "서버 업데이트"
        '
        'Button_Backup
        '
        Me.Button_Backup.Location = New System.Drawing.Point(595, 184)
        Me.Button_Backup.Name = "Button_Backup"
        Me.Button_Backup.Size = New System.Drawing.Size(150, 28)
        Me.Button_Backup.Text = "지금 백업"
        '
        'Button_Setting
        '
        Me.Button_Setting.Location = New System.Drawing.Point(435, 218)
        Me.Button_Setting.Name = "Button_Setting"
        Me.Button_Setting.Size = New System.Drawing.Size(150, 28)
        Me.Button_Setting.Text = "백업 설정"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(595, 218)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(150, 28)
        Me.Button1.Text = "투게더 실행"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(435, 252)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(150, 28)
        Me.Button6.Text = "사용자 관리"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(595, 252)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(150, 28)
        Me.Button12.Text = "원격 지원"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(435, 286)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(150, 28)
        Me.Button5.Text = "설치 파일 다운로드"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(595, 286)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(150, 28)
        Me.Label14.Text = "관리자 종료"
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AutoStartCheck
        '
        Me.AutoStartCheck.Location = New System.Drawing.Point(435, 324)
        Me.AutoStartCheck.Name = "AutoStartCheck"
        Me.AutoStartCheck.Size = New System.Drawing.Size(150, 22)
        Me.AutoStartCheck.Text = "자동 시작"
        '
        'CheckBoxT
        '
        Me.CheckBoxT.Location = New System.Drawing.Point(595, 324)
        Me.CheckBoxT.Name = "CheckBoxT"
        Me.CheckBoxT.Size = New System.Drawing.Size(150, 22)
        Me.CheckBoxT.Text = "티톡 서버"
        '
        'CheckBoxF
        '
        Me.CheckBoxF.Location = New System.Drawing.Point(595, 348)
        Me.CheckBoxF.Name = "CheckBoxF"
        Me.CheckBoxF.Size = New System.Drawing.Size(150, 22)
        Me.CheckBoxF.Text = "파일관리 서버"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(435, 352)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(150, 18)
        Me.Label24.Text = ""
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(0, 0)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(0, 0)
        Me.Button8.Visible = False
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(0, 0)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(0, 0)
        Me.Button14.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.Downlabel)
        Me.Panel1.Controls.Add(Me.ProgressBar)
        Me.Panel1.Controls.Add(Me.DownloaderLabel1)
        Me.Panel1.Location = New System.Drawing.Point(10, 200)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(740, 100)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Visible = False
        '
        'DownloaderLabel1
        '
        Me.DownloaderLabel1.Location = New System.Drawing.Point(8, 8)
        Me.DownloaderLabel1.Name = "DownloaderLabel1"
        Me.DownloaderLabel1.Size = New System.Drawing.Size(720, 18)
        Me.DownloaderLabel1.Text = ""
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 30)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(720, 20)
        '
        'Downlabel
        '
        Me.Downlabel.Location = New System.Drawing.Point(8, 54)
        Me.Downlabel.Name = "Downlabel"
        Me.Downlabel.Size = New System.Drawing.Size(300, 18)
        Me.Downlabel.Text = ""
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(330, 60)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(130, 28)
        Me.Button7.Text = "닷넷 설치"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(465, 60)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(130, 28)
        Me.Button4.Text = "로컬DB 설치"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(600, 60)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(130, 28)
        Me.Button3.Text = "로컬DB 재설치"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 30000
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 1000
        '
        'Form_Main
        '
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Controls.Add(Me.Panel_Main)
        Me.Controls.Add(Me.PictureBox_Close)
        Me.Controls.Add(Me.PictureBox_Min)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_Main"
        Me.Text = "투게더 서버 관리자"
        Me.Panel_Main.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Main As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Ok_Button As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class

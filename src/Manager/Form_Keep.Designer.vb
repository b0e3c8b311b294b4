<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_Keep
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label_01 = New System.Windows.Forms.Label()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_01
        '
        Me.Label_01.Location = New System.Drawing.Point(12, 15)
        Me.Label_01.Name = "Label_01"
        Me.Label_01.Size = New System.Drawing.Size(300, 40)
        Me.Label_01.Text = "서버가 대기중입니다." & vbCrLf & "창을 닫으면 서버 점검을 다시 시작합니다."
        '
        'Button_Close
        '
        Me.Button_Close.Location = New System.Drawing.Point(112, 65)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(100, 28)
        Me.Button_Close.Text = "대기 해제"
        '
        'Form_Keep
        '
        Me.ClientSize = New System.Drawing.Size(324, 105)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.Label_01)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Keep"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "서버 대기"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_01 As System.Windows.Forms.Label
    Friend WithEvents Button_Close As System.Windows.Forms.Button
End Class

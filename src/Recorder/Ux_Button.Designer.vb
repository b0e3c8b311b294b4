<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ux_Button
    Inherits System.Windows.Forms.UserControl

    'UserControl은 구성 요소 목록을 정리하는 Dispose를 재정의합니다.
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
        Me.Label_01 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_01
        '
        Me.Label_01.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_01.BackColor = System.Drawing.Color.Transparent
        Me.Label_01.Location = New System.Drawing.Point(0, 8)
        Me.Label_01.Name = "Label_01"
        Me.Label_01.Size = New System.Drawing.Size(50, 16)
        Me.Label_01.TabIndex = 0
        Me.Label_01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_01.Visible = False
        '
        'Ux_Button
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.Label_01)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "Ux_Button"
        Me.Size = New System.Drawing.Size(50, 32)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label_01 As Label
End Class

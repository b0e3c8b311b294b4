<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Area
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
        Me.Panel_02 = New System.Windows.Forms.Panel()
        Me.Panel_04 = New System.Windows.Forms.Panel()
        Me.Panel_01 = New System.Windows.Forms.Panel()
        Me.Panel_03 = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'Panel_02
        '
        Me.Panel_02.BackColor = System.Drawing.Color.DeepPink
        Me.Panel_02.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel_02.Location = New System.Drawing.Point(0, 0)
        Me.Panel_02.Name = "Panel_02"
        Me.Panel_02.Size = New System.Drawing.Size(3, 450)
        Me.Panel_02.TabIndex = 1
        Me.Panel_02.UseWaitCursor = True
        '
        'Panel_04
        '
        Me.Panel_04.BackColor = System.Drawing.Color.DeepPink
        Me.Panel_04.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel_04.Location = New System.Drawing.Point(797, 0)
        Me.Panel_04.Name = "Panel_04"
        Me.Panel_04.Size = New System.Drawing.Size(3, 450)
        Me.Panel_04.TabIndex = 2
        Me.Panel_04.UseWaitCursor = True
        '
        'Panel_01
        '
        Me.Panel_01.BackColor = System.Drawing.Color.DeepPink
        Me.Panel_01.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_01.Location = New System.Drawing.Point(3, 0)
        Me.Panel_01.Name = "Panel_01"
        Me.Panel_01.Size = New System.Drawing.Size(794, 3)
        Me.Panel_01.TabIndex = 3
        Me.Panel_01.UseWaitCursor = True
        '
        'Panel_03
        '
        Me.Panel_03.BackColor = System.Drawing.Color.DeepPink
        Me.Panel_03.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel_03.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_03.Location = New System.Drawing.Point(3, 447)
        Me.Panel_03.Name = "Panel_03"
        Me.Panel_03.Size = New System.Drawing.Size(794, 3)
        Me.Panel_03.TabIndex = 4
        '
        'Form_Area
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.Panel_03)
        Me.Controls.Add(Me.Panel_01)
        Me.Controls.Add(Me.Panel_04)
        Me.Controls.Add(Me.Panel_02)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_Area"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Black
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_02 As System.Windows.Forms.Panel
    Friend WithEvents Panel_04 As System.Windows.Forms.Panel
    Friend WithEvents Panel_01 As System.Windows.Forms.Panel
    Friend WithEvents Panel_03 As System.Windows.Forms.Panel
End Class

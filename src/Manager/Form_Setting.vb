''' <summary>
''' Edits the backup settings held in ServerInfo: Load copies its fields into the controls, and
''' Button_Ok or Button3 validates the two folder boxes, copies the controls back into ServerInfo,
''' resets out-of-range times and writes each field under one registry key. The weekday choice is
''' stored as a seven-character string of "1" and "0", one character per Week_01 to Week_07 box in
''' that order. Check_01 enables Panel_03, and Check_03 enables the weekday boxes and Panels 04 and
''' 05, both on load and whenever the box changes. Button_Ok then confirms and closes, while Button3
''' keeps the form open and shows Form_Backup modally.
''' </summary>
Public Class Form_Setting
    Private Sub Form_Setting_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Closing this way leaves ServerInfo and the registry unchanged, since values are only
        ' copied back by the two save buttons.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub Form_Setting_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close path (Escape, Button_Close, Button_Ok) ends here, so this cleanup runs
        ' however the form is dismissed.
        ReduceMemory()
        Me.Dispose()
    End Sub
    Private Sub Panel_Paint(sender As Object, e As PaintEventArgs) Handles Panel_01.Paint, Panel_02.Paint, Panel_03.Paint, Panel_04.Paint, Panel_05.Paint
        ' A Graphics is created from the panel and disposed here because the handler does not use
        ' e.Graphics; each repaint of the five panels gets a solid black border around its client
        ' area.
        Dim gg As Graphics = sender.CreateGraphics
        ControlPaint.DrawBorder(gg, sender.ClientRectangle, Color.Black, ButtonBorderStyle.Solid)
        gg.Dispose()
    End Sub
    Private Sub Label_Title_MouseMove(sender As Object, e As MouseEventArgs) Handles Label_Title.MouseMove
        ' Holding the left button while moving over the title lets the user drag the whole form by
        ' its handle.
        If e.Button = Windows.Forms.MouseButtons.Left Then ControlDrag(Me.Handle)
    End Sub
    Private Sub Panel_Title_MouseMove(sender As Object, e As MouseEventArgs) Handles Panel_Title.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then ControlDrag(Me.Handle)
    End Sub
    Private Sub Form_Setting_Load(sender As Object, e As EventArgs) Handles Me.Load
        With ServerInfo
            Text_01.Text = .xSource
            Text_02.Text = .xBackup
            Check_01.Checked = .xUseLast
            Text_03.Text = .xLastDay
            Check_02.Checked = .xUseOver
            Check_03.Checked = .xUseAuto
            ' Mid is 1-based, and any character other than "1", or a string shorter than seven,
            ' leaves that box unchecked; for example "1000001" checks only Week_01 and Week_07.
            Week_01.Checked = IIf(Mid(.xWeek, 1, 1) = "1", True, False)
            Week_02.Checked = IIf(Mid(.xWeek, 2, 1) = "1", True, False)
            Week_03.Checked = IIf(Mid(.xWeek, 3, 1) = "1", True, False)
            Week_04.Checked = IIf(Mid(.xWeek, 4, 1) = "1", True, False)
            Week_05.Checked = IIf(Mid(.xWeek, 5, 1) = "1", True, False)
            Week_06.Checked = IIf(Mid(.xWeek, 6, 1) = "1", True, False)
            Week_07.Checked = IIf(Mid(.xWeek, 7, 1) = "1", True, False)
            ' Pads to two digits, so an hour of 7 shows as "07".
            Text_04.Text = Format(.xHour, "00")
            Text_05.Text = Format(.xMin, "00")
            ' Enabled states are set from the loaded values so the form opens consistent with the
            ' checkboxes, matching what the CheckedChanged handlers keep up afterwards.
            Panel_03.Enabled = Check_01.Checked
            Week_01.Enabled = Check_03.Checked
            Week_02.Enabled = Check_03.Checked
            Week_03.Enabled = Check_03.Checked
            Week_04.Enabled = Check_03.Checked
            Week_05.Enabled = Check_03.Checked
            Week_06.Enabled = Check_03.Checked
            Week_07.Enabled = Check_03.Checked
            Panel_04.Enabled = Check_03.Checked
            Panel_05.Enabled = Check_03.Checked
        End With
    End Sub
    Private Sub Check_01_CheckedChanged(sender As Object, e As EventArgs) Handles Check_01.CheckedChanged
        Panel_03.Enabled = Check_01.Checked
    End Sub
    Private Sub Check_03_CheckedChanged(sender As Object, e As EventArgs) Handles Check_03.CheckedChanged
        Week_01.Enabled = Check_03.Checked
        Week_02.Enabled = Check_03.Checked
        Week_03.Enabled = Check_03.Checked
        Week_04.Enabled = Check_03.Checked
        Week_05.Enabled = Check_03.Checked
        Week_06.Enabled = Check_03.Checked
        Week_07.Enabled = Check_03.Checked
        Panel_04.Enabled = Check_03.Checked
        Panel_05.Enabled = Check_03.Checked
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Folder_01.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Text_01.Text = Folder_01.SelectedPath
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Folder_01.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Text_02.Text = Folder_01.SelectedPath
    End Sub

    Private Sub Button_Ok_Click(sender As Object, e As EventArgs) Handles Button_Ok.Click
        ' Only blank or whitespace-only text is rejected here; the folder is not checked for
        ' existence.
        If Trim(Text_01.Text) = "" Then
            ShowMessageBox(Me, "알림", "원본 폴더를 선택하세요.", "", True)
            Exit Sub
        End If
        If Trim(Text_02.Text) = "" Then
            ShowMessageBox(Me, "알림", "백업 폴더를 선택하세요.", "", True)
            Exit Sub
        End If
        With ServerInfo
            .xSource = Trim(Text_01.Text)
            .xBackup = Trim(Text_02.Text)
            .xUseLast = Check_01.Checked
            ' Val reads the leading number and yields 0 for non-numeric text, so "12days" saves 12
            ' and "abc" saves 0.
            .xLastDay = Val(Text_03.Text)
            .xUseOver = Check_02.Checked
            .xUseAuto = Check_03.Checked
            ' Builds the mask in the same order Load reads it; with only Week_02 checked it is
            ' "0100000".
            .xWeek = IIf(Week_01.Checked, "1", "0") & IIf(Week_02.Checked, "1", "0") & IIf(Week_03.Checked, "1", "0") & IIf(Week_04.Checked, "1", "0") & IIf(Week_05.Checked, "1", "0") & IIf(Week_06.Checked, "1", "0") & IIf(Week_07.Checked, "1", "0")
            .xHour = Val(Text_04.Text)
            .xMin = Val(Text_05.Text)
            ' Out-of-range values are reset to 0 rather than clamped: hour 25 becomes 0 and minute
            ' 75 becomes 0.
            If .xHour < 0 Or .xHour > 23 Then .xHour = 0
            If .xMin < 0 Or .xMin > 59 Then .xMin = 0
            ' Each value name matches its ServerInfo field name, and the in-memory fields are
            ' updated before these writes.
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xSource", .xSource)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xBackup", .xBackup)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseLast", .xUseLast)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xLastDay", .xLastDay)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseOver", .xUseOver)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseAuto", .xUseAuto)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xWeek", .xWeek)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xHour", .xHour)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xMin", .xMin)
            ShowMessageBox(Me, "알림", "설정을 저장했습니다.", "", True)
        End With
        ' Closing runs Form_Setting_FormClosing, so the settings are saved before the form is
        ' disposed.
        Me.Close()
    End Sub
    Private Sub Button_Close_Click(sender As Object, e As EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Trim(Text_01.Text) = "" Then
            ShowMessageBox(Me, "알림", "원본 폴더를 선택하세요.", "", True)
            Exit Sub
        End If
        If Trim(Text_02.Text) = "" Then
            ShowMessageBox(Me, "알림", "백업 폴더를 선택하세요.", "", True)
            Exit Sub
        End If
        ' Same validation and save as Button_Ok, but the form stays open and no confirmation
        ' message is shown.
        With ServerInfo
            .xSource = Trim(Text_01.Text)
            .xBackup = Trim(Text_02.Text)
            .xUseLast = Check_01.Checked
            .xLastDay = Val(Text_03.Text)
            .xUseOver = Check_02.Checked
            .xUseAuto = Check_03.Checked
            .xWeek = IIf(Week_01.Checked, "1", "0") & IIf(Week_02.Checked, "1", "0") & IIf(Week_03.Checked, "1", "0") & IIf(Week_04.Checked, "1", "0") & IIf(Week_05.Checked, "1", "0") & IIf(Week_06.Checked, "1", "0") & IIf(Week_07.Checked, "1", "0")
            .xHour = Val(Text_04.Text)
            .xMin = Val(Text_05.Text)
            If .xHour < 0 Or .xHour > 23 Then .xHour = 0
            If .xMin < 0 Or .xMin > 59 Then .xMin = 0
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xSource", .xSource)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xBackup", .xBackup)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseLast", .xUseLast)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xLastDay", .xLastDay)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseOver", .xUseOver)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseAuto", .xUseAuto)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xWeek", .xWeek)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xHour", .xHour)
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xMin", .xMin)
            ' ShowDialog blocks until Form_Backup closes; the Visible check is needed because
            ' showing an already visible form modally raises an InvalidOperationException.
            If Not Form_Backup.Visible Then Form_Backup.ShowDialog(Me)
        End With
    End Sub
End Class

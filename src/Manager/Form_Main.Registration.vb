Imports System.IO
Imports Microsoft.Win32
Imports System.Net
Imports System.Text
Imports System.Collections.Specialized

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set after the update check runs on a Monday, Thursday or Saturday and cleared on any other
    ''' day; these days are never adjacent, so each one gets its own check.
    ''' </summary>
    Dim 서버업데이트확인 As Boolean
    ''' <summary>
    ''' Automatic restarts tried by Timer2 since the status last read connected; it stops trying
    ''' after two.
    ''' </summary>
    Dim 서버연결시도횟수 As Integer
    ''' <summary>
    ''' Last "HHmm" that Timer1 handled, so the work for a minute runs once although ticks come
    ''' every 20 seconds.
    ''' </summary>
    Dim Last As String

    ''' <summary>
    ''' Both are cleared at the start of each registration attempt in Button10_Click.
    ''' </summary>
    Public 주문서웹학교비밀번호올해 As String
    Public 주문서웹학교비밀번호내년 As String

    ''' <summary>
    ''' Set from the school name's suffix, then replaced by the sc_type of the matching order row.
    ''' </summary>
    Public 초중고구분 As String
    Public 학교등록여부 As Boolean

    Friend WithEvents Timer1 As Timer

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ' A False answer returns and leaves everything as it is.
        Select Case ShowQuestionBox("새솔 투게더 서버 관리자", "프로그램을 최신버전으로 업데이트 합니다.", False)
            Case False 'Cancel
                Return
        End Select

        eButton_Click(Nothing, Nothing)

        DownName = "서버"


        Dim filestr3 As String = "LanlenixTogether_exe.exe"
        Try
            Dim pname3 As String
            ' ProcessName has no extension, so the name up to the last dot is compared: "App.exe"
            ' becomes "App".
            pname3 = Mid$(filestr3, 1, InStrRev(filestr3, ".") - 1) 'pPROCESSNAME

            Dim runlist3() As Process = System.Diagnostics.Process.GetProcesses()
            For Each single_runlist3 As Process In runlist3

                If single_runlist3.ProcessName = pname3 Then
                    single_runlist3.Kill()
                    ' Each kill waits up to five seconds for the process to end; an error stops
                    ' the search for this name only, and the next block still runs.
                    single_runlist3.WaitForExit(5000)

                End If
            Next
        Catch ex As Exception

        End Try

        ' The same kill loop repeats for each remaining executable.
        filestr3 = "LanlenixCommander.exe"
        Try
            Dim pname3 As String
            pname3 = Mid$(filestr3, 1, InStrRev(filestr3, ".") - 1) 'pPROCESSNAME

            Dim runlist3() As Process = System.Diagnostics.Process.GetProcesses()
            For Each single_runlist3 As Process In runlist3

                If single_runlist3.ProcessName = pname3 Then
                    single_runlist3.Kill()
                    single_runlist3.WaitForExit(5000)

                End If
            Next
        Catch ex As Exception

        End Try

        filestr3 = "LanlenixTogetherUserManager.exe"
        Try
            Dim pname3 As String
            pname3 = Mid$(filestr3, 1, InStrRev(filestr3, ".") - 1) 'pPROCESSNAME

            Dim runlist3() As Process = System.Diagnostics.Process.GetProcesses()
            For Each single_runlist3 As Process In runlist3

                If single_runlist3.ProcessName = pname3 Then
                    single_runlist3.Kill()
                    single_runlist3.WaitForExit(5000)

                End If
            Next
        Catch ex As Exception

        End Try

        filestr3 = "LanlenixTogetherServer.exe"
        Try
            Dim pname3 As String
            pname3 = Mid$(filestr3, 1, InStrRev(filestr3, ".") - 1) 'pPROCESSNAME

            Dim runlist3() As Process = System.Diagnostics.Process.GetProcesses()
            For Each single_runlist3 As Process In runlist3

                If single_runlist3.ProcessName = pname3 Then
                    single_runlist3.Kill()
                    single_runlist3.WaitForExit(5000)

                End If
            Next
        Catch ex As Exception

        End Try

        filestr3 = "Lanlenix-T-Drive-server.exe"
        Try
            Dim pname3 As String
            pname3 = Mid$(filestr3, 1, InStrRev(filestr3, ".") - 1) 'pPROCESSNAME

            Dim runlist3() As Process = System.Diagnostics.Process.GetProcesses()
            For Each single_runlist3 As Process In runlist3

                If single_runlist3.ProcessName = pname3 Then
                    single_runlist3.Kill()
                    single_runlist3.WaitForExit(5000)

                End If
            Next
        Catch ex As Exception

        End Try

        ' DoEvents lets pending window messages run before the updater starts and before End stops
        ' the program without the normal form closing.
        System.Windows.Forms.Application.DoEvents()

        Process.Start(Application.StartupPath & ".\TogetherServerUpdater2.exe")

        System.Windows.Forms.Application.DoEvents()

        End

    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The interval is forced to 20 seconds on each tick, so the designer's value only sets the
        ' first tick.
        Timer1.Interval = 20000

        Dim Day As String
        ' "ddd" follows the current culture, and the day test below compares against Korean
        ' one-character day names.
        Day = Format(Now, "ddd")
        If Format(Now, "HHmm") <> Last Then
            Last = Format(Now, "HHmm")
            ' Runs only at 02:00, and only when the status label shows the connected text.
            If Format(Now, "HHmm") = "0200" Then
                If Label_Status.Text = "연결됨" Then
                    Dim log As String
                    log = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] " & "서버자동정지"
                    My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & _
                    ".\Start_Log.Txt", log & vbCrLf, True)

                    eButton_Click(Nothing, Nothing)

                    System.Windows.Forms.Application.DoEvents()

                    log = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] " & "서버자동재시작"
                    My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & _
                    ".\Start_Log.Txt", log & vbCrLf, True)

                    ' Sleep blocks the window for ten seconds between eButton_Click and
                    ' sButton_Click; both steps are logged to Start_Log.Txt.
                    Threading.Thread.Sleep(10000)

                    sButton_Click(sender, e)

                End If
            End If

            System.Windows.Forms.Application.DoEvents()
        End If


        ' The first tick on a Monday, Thursday or Saturday runs 서버업데이트 and logs it; later ticks
        ' that day skip it.
        If Day = "월" Or Day = "목" Or Day = "토" Then
            If 서버업데이트확인 <> True Then
                서버업데이트()
                서버업데이트확인 = True

                Dim log2 As String
                log2 = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] " & "서버업데이트확인"
                My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & _
                ".\Update_Log.Txt", log2 & vbCrLf, True)

            End If
        Else
            서버업데이트확인 = False

        End If

    End Sub


    Private Sub PictureBox_Min_Click(sender As Object, e As EventArgs) Handles PictureBox_Min.Click

    End Sub

    Private Function SqlText(ByVal value As String) As String
        ' Doubles backslashes and single quotes for use inside '...' literals: O'Neil becomes
        ' O''Neil, and a\b becomes a\\b.
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Each of the three fields is required; an empty one shows a message, takes focus and
        ' stops the handler.
        If Trim(시도.Text) = "" Then
            ShowMessageBox(Me, "새솔 투게더 서버 관리자", "시도명을 입력하세요.", "", True)
            시도.Focus()
            Return
        End If

        If Trim(Tschool.Text) = "" Then
            ShowMessageBox(Me, "새솔 투게더 서버 관리자", "학교명을 입력하세요.", "", True)
            Tschool.Focus()
            Return
        End If

        If Trim(TextBox7.Text) = "" Then
            ShowMessageBox(Me, "새솔 투게더 서버 관리자", "학교등록번호를 입력하세요.", "", True)
            TextBox7.Focus()
            Return
        End If


        Dim sVersion As String
        sVersion = ""

        'ThisVersionYear
        If Val(Format(Now, "MMdd")) < 310 Then
            ' A MMdd below 0310 counts toward the previous year, so a MMdd of 0305 becomes 305 and
            ' selects the year before; from 0310 on, the current year is used.
            sVersion = Val(Format(Now, "yyyy")) - 1
        Else
            sVersion = Val(Val(Format(Now, "yyyy")))
        End If
        ThisVersionYear = sVersion

        Dim uRegi As String
        Dim Tschool2 As String
        Dim sheng2 As String

        Tschool2 = Trim(Tschool.Text)
        sheng2 = 시도.Text
        uRegi = Trim(TextBox7.Text)

        ' Mid from Len-1 takes the last two characters, so a name ending in 초등 or 초교 loses them.
        If Mid(Tschool2, Len(Tschool2) - 1) = "초등" Or Mid(Tschool2, Len(Tschool2) - 1) = "초교" Then
            Tschool2 = Mid(Tschool2, 1, Len(Tschool2) - 2)
        End If

        Dim Tschool3 As String
        Tschool3 = ""


        ' Suffixes are tested in this order, and the first match sets the base name and type.
        ' Example: "한빛중학교" gives base "한빛" and type 중학교; a name with no known suffix keeps its
        ' whole text as the base and gets type 미정.
        If Len(Tschool2) > 4 Then
            If Mid(Tschool2, Len(Tschool2) - 3) = "초등학교" Then
                Tschool3 = Mid(Tschool2, 1, Len(Tschool2) - 4)
                초중고구분 = "초등학교"
            ElseIf Mid(Tschool2, Len(Tschool2) - 2) = "중학교" Then
                초중고구분 = "중학교"
                Tschool3 = Mid(Tschool2, 1, Len(Tschool2) - 3)
            ElseIf Mid(Tschool2, Len(Tschool2) - 3) = "고등학교" Then
                Tschool3 = Mid(Tschool2, 1, Len(Tschool2) - 4)
                초중고구분 = "고등학교"
            ElseIf Mid(Tschool2, Len(Tschool2) - 2) = "대학교" Then
                Tschool3 = Mid(Tschool2, 1, Len(Tschool2) - 3)
                초중고구분 = "대학교"
            ElseIf Mid(Tschool2, Len(Tschool2) - 3) = "원대학교" Then
                Tschool3 = Mid(Tschool2, 1, Len(Tschool2) - 4)
                초중고구분 = "대학원대학교"
            ElseIf Mid(Tschool2, Len(Tschool2) - 1) = "학교" Then
                Tschool3 = Mid(Tschool2, 1, Len(Tschool2) - 2)
                초중고구분 = "학교"
            Else
                초중고구분 = "미정"
                Tschool3 = Tschool2
            End If
        Else
            ' Names of four characters or fewer count as elementary: "한빛" stays the base and is
            ' shown as "한빛초등학교".
            Tschool3 = Tschool2
            초중고구분 = "초등학교"

            Tschool2 = Tschool2 & "초등학교"
        End If


        주문서웹학교비밀번호내년 = ""
        주문서웹학교비밀번호올해 = ""
        학교등록여부 = False

        Try
            '웹서버에서 학교를 찾아서 s0 값을 얻는다.
            Dim trn As Object
            trn = System.Reflection.Missing.Value

            Dim xxData As ADODB.Recordset
            xxData = New ADODB.Recordset

            Dim o_SQL As String
            Dim i As Integer
            Dim iCount1 As Integer

            i = 0
            iCount1 = 0

            ' Counts orders that have a registration number, for the next version year
            ' (ThisVersionYear+1) first; the current year is counted only when that finds none.
            o_SQL = "select Count(regi_number2) from g4_item_order where school_name = '" & SqlText(Tschool3) & "' and sc_type = '" & SqlText(초중고구분) & "' and school_area = '" & SqlText(sheng2) & "' and item_version = '" & Val(ThisVersionYear) + 1 & "' and regi_number2 <> ''  order by od_id desc"
            xData.Close()
            iCount1 = xData.ExecuteCount(o_SQL)

            ' When neither year has rows, the not-registered message and status are shown and the
            ' handler ends.
            If iCount1 = 0 Then
                xData.Close()
                o_SQL = "select Count(regi_number2) from g4_item_order where school_name = '" & SqlText(Tschool3) & "' and sc_type = '" & SqlText(초중고구분) & "' and school_area = '" & SqlText(sheng2) & "' and item_version = '" & SqlText(ThisVersionYear) & "' and regi_number2 <> ''  order by od_id desc"
                i = xData.ExecuteCount(o_SQL)

                If i = 0 Then

                    ShowMessageBox(Me, "새솔 투게더 서버 관리자", Tschool2 & "[" & sheng2 & "]  처리중 또는 새솔투게더 미등록학교입니다", "", True)
                    Label22.Text = "현재상태: 미등록"

                    Exit Sub
                End If
            End If

            Dim o_sql0 As String
            o_sql0 = ""
            ' i is set only when the next-year count was 0, so the next year wins whenever it has
            ' rows.
            If i > 0 Then
                o_sql0 = "select regi_number2, item_ip, item_serial, od_id, sc_type from g4_item_order where school_name = '" & SqlText(Tschool3) & "' and sc_type = '" & SqlText(초중고구분) & "' and school_area = '" & SqlText(sheng2) & "' and item_version = '" & Val(ThisVersionYear) & "' and regi_number2 <> ''  order by od_id desc"
            ElseIf iCount1 > 0 Then
                o_sql0 = "select regi_number2, item_ip, item_serial, od_id, sc_type from g4_item_order where school_name = '" & SqlText(Tschool3) & "' and sc_type = '" & SqlText(초중고구분) & "' and school_area = '" & SqlText(sheng2) & "' and item_version = '" & Val(ThisVersionYear) + 1 & "' and regi_number2 <> ''  order by od_id desc"
            End If

            xData.Close()
            If xData.ExecuteRead(o_sql0) = True Then
                ' Rows come newest first by od_id. Every branch below exits, so only the first row
                ' is compared.
                Do Until xData.ReadNext = False
                    Dim regi_number2 As String
                    regi_number2 = xData.Read(0)
                    초중고구분 = xData.Read(4)

                    ' The entered number must equal the row's regi_number2, or be the fixed string
                    ' compared here.
                    If regi_number2 = uRegi Or uRegi = "MASTER_CODE_PLACEHOLDER" Then

                        Try
                            ' Rebuilds the display name: strip 초등학교, then add it back unless the
                            ' type is 기타 or the name ends in 학교 or 치원. "한빛초등학교" returns to itself,
                            ' and "한빛중학교" stays unchanged.
                            If Len(Tschool2) > 4 Then
                                If Mid(Tschool2, Len(Tschool2) - 3) = "초등학교" Then
                                    Tschool2 = Mid(Tschool2, 1, Len(Tschool2) - 4)
                                End If
                            End If

                            If 초중고구분 = "기타" Then
                                Tschool2 = Tschool2
                            ElseIf Mid(Tschool2, Len(Tschool2) - 1) <> "학교" And Mid(Tschool2, Len(Tschool2) - 1) <> "치원" _
                                Then
                                Tschool2 = Tschool2 & "초등학교"
                            End If

                        Catch
                            MsgBox("오류")
                        End Try

                        Dim Number As Integer
                        ' od_id comes back as text; a non-numeric value fails the conversion and
                        ' ends in the Catch below.
                        Number = xData.Read(3)

                        xxData = Nothing

                        Dim mData As New NameValueCollection()

                        ' The order number, a label carrying today's date and a fixed u1 value are
                        ' posted as form fields; the reply is not read here.
                        mData.Add("s0", Number)
                        mData.Add("s3", "학교서버(" & Format(Now, "yyyy.MM.dd") & ")")
                        mData.Add("u1", "U1_KEY_PLACEHOLDER")


                        Dim files As New NameValueCollection()

                        Dim req As HttpWebRequest = HttpWebRequest.Create("http://schoolreg.example/schoolupdate1.php")
                        Post(req, mData, files)

                        Application.DoEvents()

                        Tschool.Text = Tschool2

                        ShowMessageBox(Me, "새솔 투게더 서버 관리자", "축하합니다. 인증되었습니다.", "", True)
                        Label22.Text = "현재상태: 등록완료"

                        ' The entered number and the status text go to the registry for later
                        ' runs.
                        WriteRegKey("Software\LanlenixInfo\LanlenixTogether", "학교등록번호", Trim(TextBox7.Text))
                        WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "IsResi", Label22.Text)

                        Dim maker As String
                        maker = ReadRegKey("Software\LanlenixInfo\LanlenixTogether", "LoginID", "")

                        Dim o_SQL1 As String

                        ' Deleting this school's 'T' row before inserting keeps one such row per
                        ' sido and school; neither result changes what follows.
                        o_SQL1 = "Delete From g4_school_ip where sido = '" & SqlText(sheng2) & "' and school = '" & SqlText(Tschool2) & "' and bigo = 'T'"
                        xData.Close()
                        If xData.Execute(o_SQL1) = True Then
                            '삭제성공
                        Else
                            '삭제실패
                        End If

                        xData.Close()



                        ' ip comes from ipTextBox and bigo2 from the registry LoginID; the date is
                        ' stored as yyyy-MM-dd.
                        o_SQL1 = "Insert Into g4_school_ip (ip, sido, school, bigo, datetime, bigo2) Values ('" & SqlText(ipTextBox.Text) & "', '" & SqlText(sheng2) & "',  '" & SqlText(Tschool2) & "', 'T', '" & Format(Now, "yyyy-MM-dd") & "', '" & SqlText(maker) & "')"
                        If xData.Execute(o_SQL1) = True Then
                            '추가성공
                        Else
                            '추가실패
                        End If

                        System.Windows.Forms.Application.DoEvents()

                        ' Calls eButton_Click, then sButton_Click, then Ok_Button_Click, with
                        ' DoEvents letting queued messages run in between.
                        eButton_Click(Nothing, Nothing)

                        System.Windows.Forms.Application.DoEvents()

                        sButton_Click(Nothing, Nothing)

                        Ok_Button_Click(Nothing, Nothing)

                        Exit Sub

                    ElseIf regi_number2 <> uRegi Then

                        ShowMessageBox(Me, "새솔 투게더 서버 관리자", "새솔 등록번호를 확인해 주세요.", "", True)
                        Label22.Text = "현재상태: 미등록"
                        Exit Sub
                    End If
                Loop
            Else

            End If
        Catch
            ' Any exception in the lookup, the post or the registration steps ends here with the
            ' not-registered status.
            ShowMessageBox(Me, "새솔 투게더 서버 관리자", "등록번호 오류 또는 접속실패", "", True)
            Label22.Text = "현재상태: 미등록"
        End Try


    End Sub

    Public Function Post(ByVal postRequest As HttpWebRequest, ByVal queryString As NameValueCollection, ByVal uploadFile As NameValueCollection) As String
        ' Ticks in hex make the boundary, which separates every part and, with two extra dashes,
        ' closes the body.
        Dim boundary As String = "----------" & DateTime.Now.Ticks.ToString("x")
        ' 폼데이터만으로 이루어진 바디의 마지막 경계
        Dim boundaryBytes As String = String.Format(vbCrLf & "--{0}--" & vbCrLf, boundary)

        ' POST 요청의 메소드 및 콘텐츠타입 등을 설정
        postRequest.Method = "POST"
        postRequest.ContentType = Convert.ToString("multipart/form-data; boundary=") & boundary
        postRequest.Accept = "image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, application/vnd.ms-excel, application/msword, application/x-shockwave-flash, */*"
        postRequest.KeepAlive = True

        ' 폼데이터부 쓰기
        Dim formDataStr As StringBuilder = New StringBuilder()

        For Each key As String In queryString.Keys
            Dim value As String = queryString.[Get](key)
            ' Each field becomes a part: the boundary line, a Content-Disposition line with the
            ' key, a blank line, then the value and a CRLF.
            formDataStr.AppendFormat("--{0}" & vbCrLf & "Content-Disposition: form-data; name=""{1}""" & vbCrLf & vbCrLf & "{2}" & vbCrLf, boundary, key, value)
        Next

        ' 문자열을 바이트배열로 변환. 참고로 아스키 문자열이 아닌 경우 적절한 인코딩을 사용할 것
        Dim formDataBytes As Byte() = Encoding.[Default].GetBytes(formDataStr.ToString())

        ' 폼데이터의 크기를 제외하고 바디가 완성되면 다음 값이 될 것임
        ' 이를 이용하여 HTTP 헤더의 Content-Length 값을 미리 설정해 준다 
        Dim bodyLength As Long = 0

        ' 바이너리 파일 처리
        Dim files As ArrayList = New ArrayList()
        ' Each file adds its header and its size to bodyLength and is stored as a header/FileInfo
        ' pair, which the loop below reads back two at a time.
        For Each key As String In uploadFile.Keys
            Dim filePath As String = uploadFile.[Get](key)
            Dim htBuilder As StringBuilder = New StringBuilder()
            htBuilder.AppendFormat("--{0}" & vbCrLf & "Content-Disposition: form-data; name=""{1}""; filename=""{2}""" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf & vbCrLf, boundary, key, filePath)
            Dim htBytes As Byte() = Encoding.[Default].GetBytes(htBuilder.ToString())
            bodyLength += htBytes.Length

            Dim fi As FileInfo = New FileInfo(filePath)
            bodyLength += fi.Length

            files.Add(htBytes)
            files.Add(fi)
        Next

        ' 마지막 경계를 표시하는 문자열을 바이트배열로 변환
        Dim boundaryBytes2 As Byte() = Encoding.[Default].GetBytes(boundaryBytes)

        ' HTTP 요청의 Content-Length 헤더 설정
        postRequest.ContentLength = formDataBytes.Length + bodyLength + boundaryBytes2.Length

        ' 바디 쓰기 시작
        Dim requestStream As Stream = postRequest.GetRequestStream()

        ' 폼데이터 전송
        requestStream.Write(formDataBytes, 0, formDataBytes.Length)

        ' 바이너리 파일의 바이너리 데이터 전송
        For i As Integer = 0 To files.Count - 1 Step 2
            ' File sizes were measured before this loop, so a file that changes size in between no
            ' longer matches Content-Length.
            Dim header As Byte() = DirectCast(files(i), Byte())
            Dim file As FileInfo = DirectCast(files(i + 1), FileInfo)

            Dim br As BinaryReader = New BinaryReader(file.OpenRead(), Encoding.[Default])
            ' The whole file is read into memory; CInt limits it to Integer.MaxValue bytes, and a
            ' longer length throws.
            Dim data As Byte() = br.ReadBytes(CInt(br.BaseStream.Length))

            requestStream.Write(header, 0, header.Length)
            requestStream.Write(data, 0, data.Length)

            br.Close()
        Next

        ' 마지막 경계 전송
        requestStream.Write(boundaryBytes2, 0, boundaryBytes2.Length)

        '커밋! 
        requestStream.Close()

        ' 응답처리
        Try
            ' Only response errors are caught here, shown in a message box and turned into
            ' Nothing; errors while writing the body reach the caller.
            Dim postResponse As HttpWebResponse = postRequest.GetResponse()
            Dim sr As StreamReader = New StreamReader(postResponse.GetResponseStream(), Encoding.[Default])
            Dim responseStr As String = sr.ReadToEnd()
            sr.Close()
            postResponse.Close()
            Return responseStr
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return Nothing
    End Function

    Private Sub Label20_Click(sender As Object, e As EventArgs) Handles Label20.Click
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' While the status reads connected, each 30-second tick runs a full handshake and a count
        ' of TB_CompanyGroup; a count of 0 or -1 is a failure, just like a failed connect.
        If Label_Status.Text = "연결됨" Then
            서버연결시도횟수 = 0
            Timer2.Interval = 30000

            MessengerServerIP = Trim(ipTextBox.Text)

            Dim sSQL As String
            sSQL = "Select Count(GroupID) From TB_CompanyGroup"
            If Database.ServerConnect = True Then
                If Database.Connect = True Then
                    ' Close sends its own protocol command before the query; its result is not
                    ' checked.
                    Database.Close()
                    If Database.ExecuteCount(sSQL) > 0 Then

                    Else
                        ShowMessageBox(Me, "새솔 투게더 서버 관리자", "데이터베이스에 연결할 수 없습니다.", "", True)
                        Label_Status.Text = "중지됨"
                        Dim log As String
                        log = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] " & "데이터베이스에 연결할 수 없습니다. Database.Connect = True"
                        My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & _
                        ".\Database_Log.Txt", log & vbCrLf, True)
                    End If
                Else
                    ShowMessageBox(Me, "새솔 투게더 서버 관리자", "데이터베이스에 연결할 수 없습니다.", "", True)
                    Label_Status.Text = "중지됨"
                    Dim log As String
                    log = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] " & "데이터베이스에 연결할 수 없습니다.Database.Connect = false"
                    My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & _
                    ".\Database_Log.Txt", log & vbCrLf, True)
                End If
            Else
                ShowMessageBox(Me, "새솔 투게더 서버 관리자", "서버에 연결할 수 없습니다.", "", True)
                Dim log As String
                log = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] " & "서버에 연결할 수 없습니다.ServerConnect = false"
                My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & _
                ".\Database_Log.Txt", log & vbCrLf, True)
                Label_Status.Text = "중지됨"
            End If
            ' These run after every check, even after a failed connect, and return False rather
            ' than throw when the socket is closed or missing.
            Database.DisConnect()
            Database.ServerDisconnect()

        ElseIf Label22.Text = "현재상태: 등록완료" Then
            ' When not connected but registration is complete, the interval becomes five minutes,
            ' and stopping and starting restarts the countdown; up to two restarts are tried.
            Timer2.Stop()
            Timer2.Interval = 300000
            Timer2.Start()

            If 서버연결시도횟수 < 2 Then

                Application.DoEvents()
                Try

                    ' eButton_Click runs first whenever sButton is disabled.
                    If sButton.Enabled = False Then
                        eButton_Click(Nothing, Nothing)
                    End If

                    Application.DoEvents()

                    sButton_Click(sender, e)

                    서버연결시도횟수 = 서버연결시도횟수 + 1

                    Application.DoEvents()

                    Dim log As String
                    log = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] " & "서버자동재시작"
                    My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & _
                    ".\Start_Log.Txt", log & vbCrLf, True)
                Catch

                End Try

            End If
        End If

    End Sub

    Private Sub Button12_Click_1(sender As Object, e As EventArgs) Handles Button12.Click
        ' Starts the remote tool from the program's own folder.
        Process.Start(Application.StartupPath & ".\LanlenixTogetherRemote.exe")
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        ' Uses its own Class_Database instead of the shared Database, so Timer2's checks keep
        ' their own socket.
        Dim test As Class_Database
        test = New Class_Database

        MessengerServerIP = Trim(ipTextBox.Text)
        If test.ServerConnect = True Then
            If test.Connect = True Then
                test.Close()

                Dim str As String
                str = "ALTER TABLE TB_PLAN ALTER COLUMN Data3 TEXT NULL"
                ' The ALTER goes through the same "MD" request as any Execute, and its result is
                ' ignored.
                test.Execute(str)
            Else
                ShowMessageBox(Me, "새솔 투게더 서버 관리자", "데이터베이스에 연결할 수 없습니다.", "", True)
            End If
        Else
            ShowMessageBox(Me, "새솔 투게더 서버 관리자", "데이터베이스에 연결할 수 없습니다.", "", True)
        End If

        ' DisConnect and ServerDisconnect run on every path; after a failed connect they just
        ' return False.
        test.DisConnect()
        test.ServerDisconnect()
        test = Nothing
    End Sub
End Class

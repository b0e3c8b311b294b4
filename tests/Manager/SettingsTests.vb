Imports Xunit

Public Class SettingsTests
    ''' <summary>
    ''' Registry subkey the settings are saved under; the reads below check it directly, so the test
    ''' depends on the save writing here.
    ''' </summary>
    Private Const Key As String = "Software\LanlenixInfo\LanlenixTogetherServer"

    <Fact>
    Public Sub SavingRefusesAnEmptySchoolName()
        OnUI(Sub()
            Initialize()
            ' Seeds a previous school name so the test can show that a refused save leaves the
            ' stored value untouched.
            WriteRegKey(Key, "SchoolName", "이전학교")
            Dim Main As Form_Main = NewMain()
            ' Two spaces and no letters: the test expects this to count as an empty name, not as a
            ' name.
            Main.Tschool.Text = "  "
            Click(Main, "Ok_Button_Click")
            ' 저장여부 stays False on a refused save, and the registry value below is still the seeded
            ' one.
            Assert.False(저장여부)
            Assert.Equal("이전학교", ReadRegKey(Key, "SchoolName", ""))
        End Sub)
    End Sub

    <Fact>
    Public Sub SavedSettingsAreReadBackByInitialize()
        OnUI(Sub()
            Initialize()
            Dim Main As Form_Main = NewMain()
            With Main
                .Tschool.Text = "한빛초등학교"
                ' Read back, this 시도 text becomes SidoName "재외", and SiteName joins it to the
                ' school as "한빛초등학교[재외]".
                .시도.Text = "재외한국"
                .TextBox1.Text = "server=db"
                .TextBox2.Text = "/tmp/store"
                .TextBox3.Text = "39000"
                .TextBox6.Text = "39001"
                .TextBox4.Text = "http://update.local/"
                .TextBox5.Text = "7"
                .TextBox8.Text = "Administrator"
                .TextBox7.Text = "비밀1234"
                .ipTextBox.Text = "127.0.0.1"
            End With
            Click(Main, "Ok_Button_Click")
            Assert.True(저장여부)
            ' The password is not stored as typed, yet Initialize still returns "비밀1234", so the
            ' stored form must be turned back on reading.
            Assert.NotEqual("비밀1234", ReadRegKey(Key, "ManagerPassword", ""))

            ' A fresh ServerInfo ensures the values checked next come from Initialize reading the
            ' registry, not from the save.
            ServerInfo = New ServerInfoType
            Initialize()
            With ServerInfo
                Assert.Equal("한빛초등학교", .SchoolName)
                Assert.Equal("재외", .SidoName)
                Assert.Equal("한빛초등학교[재외]", .SiteName)
                Assert.Equal("server=db", .ConnectionString)
                Assert.Equal("/tmp/store", .FileStorageFolder)
                Assert.Equal(39000, .ServicePort)
                Assert.Equal(39001, .ExtendPort)
                Assert.Equal("http://update.local/", .MessengerURL)
                Assert.Equal("7", .MessengerVersion)
                Assert.Equal("비밀1234", .ManagerPassword)
            End With
        End Sub)
    End Sub

    <Fact>
    Public Sub BackupSettingsAreReadBackByInitialize()
        OnUI(Sub()
            Initialize()
            Dim Setting As New Form_Setting
            With Setting
                .Text_01.Text = "/tmp/source"
                .Text_02.Text = "/tmp/backup"
                .Check_01.Checked = True
                .Text_03.Text = "3"
                .Check_02.Checked = True
                .Check_03.Checked = False
                ' Week_02 and Week_06 become the second and sixth characters of the
                ' seven-character xWeek string, giving "0100010".
                .Week_02.Checked = True
                .Week_06.Checked = True
                ' Hour 25 is out of range; the test expects it to read back as xHour 0, while
                ' minute 30 is kept.
                .Text_04.Text = "25"
                .Text_05.Text = "30"
            End With
            Click(Setting, "Button_Ok_Click")

            ServerInfo = New ServerInfoType
            Initialize()
            With ServerInfo
                Assert.Equal("/tmp/backup", .xBackup)
                Assert.True(.xUseLast)
                Assert.Equal(3, .xLastDay)
                Assert.True(.xUseOver)
                Assert.False(.xUseAuto)
                Assert.Equal("0100010", .xWeek)
                Assert.Equal(0, .xHour)
                Assert.Equal(30, .xMin)
            End With
        End Sub)
    End Sub
End Class

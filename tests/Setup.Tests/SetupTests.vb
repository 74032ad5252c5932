Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports Xunit

''' <summary>
''' Each test builds its own Driver inside a Using block, so the app under test is disposed when
''' every test ends, even when an assertion fails.
''' </summary>
Public Class SetupTests
    <Fact>
    Public Sub StartsWithFrmSetupAndTheCloseButtonEndsIt()
        Using app As New Driver()
            Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
            ' PictureBox5 is the close button, and the test passes only if clicking it ends the
            ' app.
            app.Click(main.PictureBox5)
            Assert.True(app.Ended())
        End Using
    End Sub

    <Fact>
    Public Sub GuideButtonAndF1TellOfAMissingGuideAndTheButtonHandsAPresentOneOn()
        Using app As New Driver()
            Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
            ' No guide file exists in app.Folder yet, so both the button and F1 must raise a
            ' message naming it; Answer dismisses each message with OK and returns its text for
            ' the check.
            app.Click(main.PictureBox4)
            Assert.Contains("HuongDanCaiDat.doc", app.Answer(DialogResult.OK))
            app.Press(main, Keys.F1)
            Assert.Contains("HuongDanCaiDat.doc", app.Answer(DialogResult.OK))

            ' Mono runs an executable file directly, so a recording guide shows what was handed on.
            Dim log As String = Driver.Recorder(Path.Combine(app.Folder, "HuongDanCaiDat.doc"))
            ' Once the recording guide is in place, the same button hands the file on, and the
            ' test polls for the log because the started program writes it on its own schedule.
            app.Click(main.PictureBox4)
            Driver.WaitFor(Function() File.Exists(log))
            ' The log must hold the full path inside app.Folder, which shows that the button hands
            ' on the file from the app's own folder.
            Assert.Contains(Path.Combine(app.Folder, "HuongDanCaiDat.doc"), File.ReadAllText(log))
        End Using
    End Sub

    <Fact>
    Public Sub InstallerButtonTellsOfAMissingInstallerAndStartsAPresentOne()
        Using app As New Driver()
            Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
            ' No Data folder exists at this point, so the first click must report the missing
            ' installer.
            app.Click(main.PictureBox3)
            Assert.Contains("Không tìm thấy bộ cài", app.Answer(DialogResult.OK))

            ' The Data folder is created before Recorder places Setup.exe inside it.
            Directory.CreateDirectory(Path.Combine(app.Folder, "Data"))
            Dim log As String = Driver.Recorder(Path.Combine(app.Folder, "Data", "Setup.exe"))
            app.Click(main.PictureBox3)
            Driver.WaitFor(Function() File.Exists(log))
            Assert.Contains(Path.Combine(app.Folder, "Data", "Setup.exe"), File.ReadAllText(log))
        End Using
    End Sub

    ''' <summary>
    ''' frmLogin is reached as a user reaches it: the instance is there, so the first button shows
    ''' the notice, whose "Xem cấu hình" opens the login form.
    ''' </summary>
    Private Function OpenLogin(ByVal app As Driver) As Setup.frmLogin
        Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
        app.Click(main.PictureBox1)
        Dim notice As Setup.frmThongBao = app.WaitForm("frmThongBao")
        app.Click(notice.btnXemCauHinh)
        Return app.WaitForm("frmLogin")
    End Function

    <Fact>
    Public Sub LoginFormRefusesAnEmptyServerThenLogsInAndOpensFrmDatabase()
        ' The SQL instance is added before the Driver starts and removed in Finally, so a failing
        ' assertion does not leave the instance behind for the next test.
        Driver.AddInstance(Setup.mdlSql.InstanceName, "<sa-password>")
        Try
            Using app As New Driver()
                Dim login As Setup.frmLogin = OpenLogin(app)
                ' The login form opens with its database box already filled with this name.
                Assert.Equal("ECUS5VNACCS", login.txtDatabase.Text)
                ' Clearing the server box checks the empty-server rule: the click must show the
                ' warning, and frmDatabase must stay closed.
                app.Type(login.txtServer, "")
                app.Click(login.PictureBox3)
                Assert.Equal("Bạn phải nhập tên Server.", app.Answer(DialogResult.OK))
                Assert.False(app.IsOpen("frmDatabase"))

                ' The server is typed as the host name, a backslash and then the instance name,
                ' and master is used as the database.
                app.Type(login.txtServer, Net.Dns.GetHostName() & "\" & Setup.mdlSql.InstanceName)
                app.Type(login.txtDatabase, "master")
                app.Click(login.PictureBox3)
                app.WaitForm("frmDatabase")
                ' A successful login leaves the typed server in mdlSql.glbDatabaseServer,
                ' module-level state that outlives the login form.
                Assert.Equal(Net.Dns.GetHostName() & "\" & Setup.mdlSql.InstanceName, Setup.mdlSql.glbDatabaseServer)
            End Using
        Finally
            Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        End Try
    End Sub

    <Fact>
    Public Sub ExportWritesTheLoginIntoTheConfigFile()
        Driver.AddInstance(Setup.mdlSql.InstanceName, "<sa-password>")
        Try
            Using app As New Driver()
                Dim login As Setup.frmLogin = OpenLogin(app)
                app.Type(login.txtServer, "HOST\INST")
                app.Type(login.txtDatabase, "DB1")
                app.Type(login.txtUserName, "user1")
                app.Type(login.txtPass, "secret")
                app.Click(login.PictureBox4)
                ' PictureBox4 exports the typed login, and the message it shows must mention
                ' app.Folder, where the config file is written.
                Assert.Contains(app.Folder, app.Answer(DialogResult.OK))
                Dim xml As New XmlDocument()
                ' Each typed value must come back under Root/Login in the config file, with the
                ' password read back as the same text that was typed.
                xml.Load(Path.Combine(app.Folder, "ECUS5VNACCS.CONFIG"))
                Assert.Equal("HOST\INST", xml.SelectSingleNode("Root/Login/DBServerName").InnerText)
                Assert.Equal("DB1", xml.SelectSingleNode("Root/Login/DataBaseName").InnerText)
                Assert.Equal("user1", xml.SelectSingleNode("Root/Login/gsUserName").InnerText)
                Assert.Equal("secret", xml.SelectSingleNode("Root/Login/txtDatabasePassword").InnerText)
            End Using
        Finally
            Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        End Try
    End Sub
End Class

Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Public Class InstallTests
    ''' <summary>
    ''' The program fills its server boxes with this machine's name, so the expected server texts
    ''' are built from it.
    ''' </summary>
    Private Shared ReadOnly Host As String = Net.Dns.GetHostName()

    ''' <summary>
    ''' The SQL Server Express setup file, as long as the size that frmInstallSQL checks (sparse).
    ''' </summary>
    Private Shared Sub PlaceSetupFile(ByVal app As Driver)
        ' SetLength gives the file the length that frmInstallSQL checks without writing any
        ' contents.
        Using stream As New FileStream(Path.Combine(app.Folder, "SQLEXPR_x86_SP2_R2.exe"), FileMode.Create)
            stream.SetLength(115763632)
        End Using
    End Sub

    <Fact>
    Public Sub InstallWithTheSetupFileAddsTheInstanceAndOpensFrmLoginWithItsLogin()
        ' Removing the instance first makes the program install it. The Finally removes the
        ' instance this install adds.
        Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        Try
            Using app As New Driver()
                PlaceSetupFile(app)
                Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
                app.Click(main.PictureBox1)
                Dim install As Setup.frmInstallSQL = app.WaitForm("frmInstallSQL")
                ' frmSetup stays hidden while frmInstallSQL runs.
                Assert.False(main.Visible)
                Dim statuses As New HashSet(Of String)
                Dim progress As Integer = 0
                ' Each poll, every 100 ms, records the status text and the highest progress value
                ' until frmLogin appears. The HashSet counts distinct texts, so a Count above 1
                ' means the label changed at least once.
                Dim login As Setup.frmLogin = Driver.WaitFor(Function()
                                                                  statuses.Add(install.lblStatus.Text)
                                                                  progress = Math.Max(progress, install.pgbStatus.Value)
                                                                  Return TryCast(app.FindForm("frmLogin"), Setup.frmLogin)
                                                              End Function)
                Assert.True(progress > 0)
                Assert.True(statuses.Count > 1)
                Assert.False(app.IsOpen("frmInstallSQL"))
                ' The install creates the instance, which the password file in its state folder
                ' shows.
                Assert.True(File.Exists(Path.Combine(Driver.StateFolder, Setup.mdlSql.InstanceName, "password")))
                Assert.Equal(Host & "\" & Setup.mdlSql.InstanceName, login.txtServer.Text)
                Assert.Equal("ECUS5VNACCS", login.txtDatabase.Text)
                Assert.Equal("<sa-password>", login.txtPass.Text)
                ' The login is switched to master before PictureBox3 is clicked, and that login
                ' opens frmDatabase.
                app.Type(login.txtDatabase, "master")
                app.Click(login.PictureBox3)
                app.WaitForm("frmDatabase")
            End Using
        Finally
            Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        End Try
    End Sub

    ''' <summary>
    ''' Without the setup file the form downloads it; the download is pointed at a closed port of this
    ''' machine, so it fails as it does here, and the picture keeps changing while the form waits.
    ''' </summary>
    <Fact>
    Public Sub InstallWithoutTheSetupFileReportsTheFailedDownloadAndChangesThePicture()
        Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        ' Every request that uses the default proxy now goes to a closed port on loopback, so the
        ' download fails.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:9")
        Using app As New Driver()
            Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
            app.Click(main.PictureBox1)
            Dim install As Setup.frmInstallSQL = app.WaitForm("frmInstallSQL")
            ' The first picture is kept so the test can wait, up to 25 seconds, for the form to
            ' show a different one.
            Dim first As Drawing.Image = install.ptbHienThi.BackgroundImage
            Driver.WaitFor(Function() install.lblStatus.Text = "Tải bộ cài không thành công.")
            Driver.WaitFor(Function() install.ptbHienThi.BackgroundImage IsNot first, 25)
            ' A failed download leaves no instance behind.
            Assert.False(Directory.Exists(Path.Combine(Driver.StateFolder, Setup.mdlSql.InstanceName)))
        End Using
    End Sub

    <Fact>
    Public Sub RunMsdeOpensFrmInstallSqlWhichShowsWhyInstallFailed()
        Driver.AddInstance(Setup.mdlSql.InstanceName, "<sa-password>")
        Try
            Using app As New Driver()
                PlaceSetupFile(app)
                Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
                ' Run_MSDE is called directly on the UI thread, without waiting, because it opens
                ' frmInstallSQL and a message box.
                app.Run(main, Sub() Call New Setup.ClsSetup().Run_MSDE())
                app.WaitForm("frmInstallSQL")
                Assert.Contains("đã tồn tại Instance", app.Answer(DialogResult.OK))
                ' After the message, frmInstallSQL stays open.
                Assert.True(app.IsOpen("frmInstallSQL"))
            End Using
        Finally
            Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        End Try
    End Sub

    <Fact>
    Public Sub TheStartSetsTheDefaultLoginByWhetherTheInstanceIsThere()
        Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        Using app As New Driver()
            ' The program sets these values while it starts, and the Driver constructor returns
            ' only after frmSetup_Load. Without the instance, the login is master with an empty
            ' password.
            Assert.Equal("master", Setup.mdlSql.glbDatabaseName)
            Assert.Equal("", Setup.mdlSql.glbDatabasePassword)
        End Using
        Driver.AddInstance(Setup.mdlSql.InstanceName, "<sa-password>")
        Try
            Using app As New Driver()
                Assert.Equal("ECUS5VNACCS", Setup.mdlSql.glbDatabaseName)
                Assert.Equal("<sa-password>", Setup.mdlSql.glbDatabasePassword)
                Assert.Equal("sa", Setup.mdlSql.glbDatabaseUser)
            End Using
            ' The instance's password comes from the program's settings.
            Setup.My.MySettings.Default("SaPassword") = "changed password"
            Using app As New Driver()
                Assert.Equal("changed password", Setup.mdlSql.glbDatabasePassword)
            End Using
        Finally
            Setup.My.MySettings.Default.Reload()
            Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        End Try
    End Sub

    <Fact>
    Public Sub TheNoticeClosesOrOpensFrmLoginWithTheCurrentSettingsAndClosesAfterIt()
        Driver.AddInstance(Setup.mdlSql.InstanceName, "<sa-password>")
        Try
            Using app As New Driver()
                Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
                app.Click(main.PictureBox1)
                Dim notice As Setup.frmThongBao = app.WaitForm("frmThongBao")
                ' btnClose closes the notice without opening frmLogin.
                app.Click(notice.btnClose)
                Driver.WaitFor(Function() Not app.IsOpen("frmThongBao"))
                Assert.False(app.IsOpen("frmLogin"))

                app.Click(main.PictureBox1)
                notice = app.WaitForm("frmThongBao")
                ' btnXemCauHinh hides the notice and opens frmLogin filled from the current
                ' settings.
                app.Click(notice.btnXemCauHinh)
                Dim login As Setup.frmLogin = app.WaitForm("frmLogin")
                Assert.False(notice.Visible)
                Assert.Equal(Host, login.txtServer.Text)
                Assert.Equal("sa", login.txtUserName.Text)
                Assert.Equal("<sa-password>", login.txtPass.Text)
                ' PictureBox2 closes frmLogin, the notice closes after it, and frmSetup is shown
                ' again.
                app.Click(login.PictureBox2)
                Driver.WaitFor(Function() Not app.IsOpen("frmLogin") AndAlso Not app.IsOpen("frmThongBao"))
                Assert.True(main.Visible)
            End Using
        Finally
            Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        End Try
    End Sub
End Class

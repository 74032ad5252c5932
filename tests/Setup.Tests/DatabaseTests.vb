Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Xunit

Public Class DatabaseTests
    ''' <summary>
    ''' Db is the name that the first field of each record from Driver.Databases must equal, and it
    ''' is the prefix of every file name these tests write and read.
    ''' </summary>
    Private Const Db As String = "ECUS5VNACCS"

    ''' <summary>
    ''' A start folder with the bundled data and log files under Data\.
    ''' </summary>
    Private Shared Sub Bundle(ByVal app As Driver)
        ' app.Folder is the folder Driver gives the program as mdlSql.AppStartupPath, so these
        ' files sit where the program looks for its bundled copies. Their contents are short
        ' marker strings that later asserts read back to tell a bundled copy from an existing
        ' file.
        Directory.CreateDirectory(Path.Combine(app.Folder, "Data"))
        File.WriteAllText(Path.Combine(app.Folder, "Data", "ECUS5VNACCS_data.mdf"), "bundled data")
        File.WriteAllText(Path.Combine(app.Folder, "Data", "ECUS5VNACCS_log.ldf"), "bundled log")
    End Sub

    Private Shared Sub DropDatabase()
        Dim file As String = Path.Combine(Driver.StateFolder, "MSSQLSERVER", "databases")
        ' The SQL server process starts once per run and its state folder outlives each test.
        ' Deleting the default instance's databases file leaves nothing attached, and
        ' Driver.Databases then returns an empty array instead of failing.
        If IO.File.Exists(file) Then IO.File.Delete(file)
    End Sub

    ''' <summary>
    ''' frmSetup's second button with the default login (sa on this machine) opens frmDatabase.
    ''' </summary>
    Private Shared Function OpenDatabase(ByVal app As Driver) As Setup.frmDatabase
        ' This path opens frmDatabase only while the default login succeeds.
        ' AFailedDefaultLoginOpensFrmLogin2WhichRefusesRetriesAndOpensFrmDatabase shows that with
        ' the named instance present, the login fails and frmLogin_2 appears instead.
        Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
        app.Click(main.PictureBox2)
        Return app.WaitForm("frmDatabase")
    End Function

    <Fact>
    Public Sub CreateCopiesTheBundledFilesAttachesThemAndRemembersTheFolder()
        Driver.StartSqlStandIn()
        ' StartSqlStandIn returns at once after its first call, so DropDatabase after it clears
        ' whatever an earlier test left attached.
        DropDatabase()
        Using app As New Driver()
            Bundle(app)
            Dim form As Setup.frmDatabase = OpenDatabase(app)
            Dim target As String = Path.Combine(app.Folder, "SQLDatas")
            app.Type(form.txtPath, target)
            ' Click posts the click and returns, because the create path opens message boxes. Each
            ' Answer waits for the next box, so the answers must come in the order the boxes
            ' appear.
            app.Click(form.PictureBox4)
            ' SetAsAdmin reports, once for each file, that Mono has no access control lists.
            app.Answer(DialogResult.OK)
            app.Answer(DialogResult.OK)
            ' Answer returns the box's text, so this asserts the final message of a successful
            ' create and closes it with OK.
            Assert.Equal("Đã tạo xong CSDL ECUS5VNACCS", app.Answer(DialogResult.OK))
            ' The form must be gone before the state is read, so the copy and the attach have
            ' finished.
            Driver.WaitFor(Function() Not app.IsOpen("frmDatabase"))
            Assert.Equal("bundled data", File.ReadAllText(Path.Combine(target, "ECUS5VNACCS_data.mdf")))
            ' Each record is name, crdate, data file, log file. Single also fails on zero or
            ' several records, so exactly one database must be attached.
            Dim attached As String() = Driver.Databases("MSSQLSERVER").Single()
            Assert.Equal(Db, attached(0))
            ' The expected path is joined with a backslash instead of Path.Combine, because the
            ' recorded file paths use that separator.
            Assert.Equal(target & "\ECUS5VNACCS_data.mdf", attached(2))
            ' PathData keeps the folder typed into txtPath, so the program remembers it for later.
            Assert.Equal(target, Setup.mdlSql.PathData)
        End Using
    End Sub

    ''' <summary>
    ''' A database attached on the default instance before the program starts, with its files.
    ''' </summary>
    Private Shared Function AttachOld(ByVal folder As String) As DateTime
        ' The target folder and its marker files are made before the program runs, so the create
        ' path finds them already present.
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "ECUS5VNACCS_data.mdf"), "old data")
        File.WriteAllText(Path.Combine(folder, "ECUS5VNACCS_log.ldf"), "old log")
        ' This overwrites the whole databases file with one record in the format Driver.Databases
        ' splits on "|": name, crdate, data file, log file, ending in a line feed.
        File.WriteAllText(Path.Combine(Driver.StateFolder, "MSSQLSERVER", "databases"),
                          Db & "|2020-01-02T03:04:05|" & folder & "\ECUS5VNACCS_data.mdf|" & folder & "\ECUS5VNACCS_log.ldf" & vbLf)
        ' This return value matches the crdate in the record, so callers can compare it with the
        ' date the program shows.
        Return New DateTime(2020, 1, 2, 3, 4, 5)
    End Function

    <Fact>
    Public Sub CreateOverAnExistingDatabaseAsksThenKeepsReplacesOrStopsAtTheFileQuestion()
        Driver.StartSqlStandIn()
        Using app As New Driver()
            Bundle(app)
            Dim target As String = Path.Combine(app.Folder, "SQLDatas")
            AttachOld(target)
            Dim form As Setup.frmDatabase = OpenDatabase(app)
            app.Type(form.txtPath, target)
            app.Click(form.PictureBox4)
            ' Yes to the existing-database question leads to the file question, and Cancel there
            ' stops everything. The old data file and the crdate 2020-01-02T03:04:05 both stay.
            Assert.StartsWith("CSDL ECUS5VNACCS đã có", app.Answer(DialogResult.Yes))
            Assert.StartsWith("Chú ý", app.Answer(DialogResult.Cancel))
            Assert.Equal("old data", File.ReadAllText(Path.Combine(target, "ECUS5VNACCS_data.mdf")))
            Assert.Equal("2020-01-02T03:04:05", Driver.Databases("MSSQLSERVER").Single()(1))

            app.Click(form.PictureBox4)
            ' Two Yes answers keep the files already in the folder but attach the database again.
            ' The data still reads "old data" while the crdate changes.
            app.Answer(DialogResult.Yes)
            app.Answer(DialogResult.Yes)
            Assert.Equal("Đã tạo xong CSDL ECUS5VNACCS", app.Answer(DialogResult.OK))
            Assert.Equal("old data", File.ReadAllText(Path.Combine(target, "ECUS5VNACCS_data.mdf")))
            Assert.NotEqual("2020-01-02T03:04:05", Driver.Databases("MSSQLSERVER").Single()(1))

            ' The form closed after the success message, so it is opened again. This round answers
            ' No at the file question, which replaces the files with the bundled copies.
            form = OpenDatabase(app)
            app.Type(form.txtPath, target)
            app.Click(form.PictureBox4)
            app.Answer(DialogResult.Yes)
            app.Answer(DialogResult.No)
            Assert.Equal("Đã tạo xong CSDL ECUS5VNACCS", app.Answer(DialogResult.OK))
            Assert.Equal("bundled data", File.ReadAllText(Path.Combine(target, "ECUS5VNACCS_data.mdf")))
            ' Even after replacing, the instance holds one record and no duplicate.
            Assert.Single(Driver.Databases("MSSQLSERVER"))
        End Using
    End Sub

    ''' <summary>
    ''' With the instance there, LoadAppDefault logs in to this machine with the instance's password,
    ''' which the default instance refuses, so frmLogin_2 asks.
    ''' </summary>
    <Fact>
    Public Sub AFailedDefaultLoginOpensFrmLogin2WhichRefusesRetriesAndOpensFrmDatabase()
        ' AddInstance makes the named instance with a password file. The Finally removes it,
        ' because its presence changes the default login for every later test.
        Driver.AddInstance(Setup.mdlSql.InstanceName, "<sa-password>")
        Try
            Using app As New Driver()
                Dim main As Setup.frmSetup = app.WaitForm("frmSetup")
                app.Click(main.PictureBox2)
                Dim login As Setup.frmLogin_2 = app.WaitForm("frmLogin_2")
                Assert.Equal("master", login.txtDatabase.Text)
                ' A server name that is only a space is refused before any connection is tried.
                app.Type(login.txtServer, " ")
                app.Click(login.PictureBox3)
                Assert.Equal("Bạn phải nhập tên Server.", app.Answer(DialogResult.OK))
                ' The host name alone reaches the default instance, which refuses this login.
                ' Answering Retry leaves frmLogin_2 open for another try.
                app.Type(login.txtServer, Net.Dns.GetHostName())
                app.Click(login.PictureBox3)
                Assert.StartsWith("Không kết nối được với CSDL", app.Answer(DialogResult.Retry))
                Assert.True(app.IsOpen("frmLogin_2"))
                ' host\instance names the added instance, which accepts the login and opens
                ' frmDatabase.
                app.Type(login.txtServer, Net.Dns.GetHostName() & "\" & Setup.mdlSql.InstanceName)
                app.Click(login.PictureBox3)
                app.WaitForm("frmDatabase")
            End Using
        Finally
            Driver.RemoveInstance(Setup.mdlSql.InstanceName)
        End Try
    End Sub

    <Fact>
    Public Sub RestoreFormRestoresTheChosenBackupAndTellsWhyTheServerRefused()
        Driver.StartSqlStandIn()
        DropDatabase()
        Using app As New Driver()
            Dim backup As String = Path.Combine(app.Folder, "old.bak")
            ' This writes backup set 1 into a new archive, with one entry for the data file and
            ' one for the log file.
            Driver.WriteBackup(backup, 1, "backup data", "backup log")
            Dim form As Setup.frmDatabase = OpenDatabase(app)
            app.Click(form.PictureBox1)
            Dim restore As Setup.frmRestorData = app.WaitForm("frmRestorData")
            ' DropDatabase emptied the instance, so the restore form reports the database as
            ' missing.
            Assert.StartsWith("CSDL ECUS5VNACCS chưa có", restore.txtMess.Text)
            ' An empty folder is refused with a message before any question is asked.
            app.Type(restore.txtPathData, "")
            app.Click(restore.PictureBox4)
            Assert.Equal("Thư mục sao lưu không được để trống", app.Answer(DialogResult.OK))

            ' PickFile types the name into the file dialog and presses Open. txtFileBackup is
            ' filled only after the dialog closes, so the test polls for it.
            app.Click(restore.PictureBox1)
            app.PickFile(backup)
            Driver.WaitFor(Function() restore.txtFileBackup.Text = backup)
            Dim target As String = Path.Combine(app.Folder, "Restored")
            Directory.CreateDirectory(target)
            ' A data file already in the target makes the server refuse the restore. Its own error
            ' text comes first, then the program's error box, and nothing is attached.
            File.WriteAllText(Path.Combine(target, "ECUS5VNACCS_data.mdf"), "in the way")
            app.Type(restore.txtPathData, target)
            app.Click(restore.PictureBox4)
            Assert.Equal("Bạn có chắc chắn muốn tạo mới CSDL không?", app.Answer(DialogResult.Yes))
            Assert.Contains("cannot be restored over the existing", app.Answer(DialogResult.OK))
            Assert.StartsWith("Có lỗi khi thực hiện tạo dữ liệu", app.Answer(DialogResult.OK))
            Assert.Empty(Driver.Databases("MSSQLSERVER"))

            ' With the blocking file removed, the same restore succeeds.
            File.Delete(Path.Combine(target, "ECUS5VNACCS_data.mdf"))
            app.Click(restore.PictureBox4)
            app.Answer(DialogResult.Yes)
            ' This success text ends in a space, unlike the one the create path shows.
            Assert.Equal("Đã tạo xong CSDL ECUS5VNACCS ", app.Answer(DialogResult.OK))
            Assert.Equal("backup data", File.ReadAllText(Path.Combine(target, "ECUS5VNACCS_data.mdf")))
            Assert.Equal(target & "\ECUS5VNACCS_data.mdf", Driver.Databases("MSSQLSERVER").Single()(2))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreFormAttachesTheChosenFilesInPlaceOfTheExistingDatabaseOrKeepsItWhenThatFails()
        Driver.StartSqlStandIn()
        Using app As New Driver()
            Dim old As String = Path.Combine(app.Folder, "Old")
            ' The restore form shows the existing database's crdate formatted as a general date,
            ' so the expectation uses FormatDateTime with the same format.
            Dim crdate As DateTime = AttachOld(old)
            Dim form As Setup.frmDatabase = OpenDatabase(app)
            app.Click(form.PictureBox1)
            Dim restore As Setup.frmRestorData = app.WaitForm("frmRestorData")
            Assert.Contains(FormatDateTime(crdate, DateFormat.GeneralDate), restore.txtMess.Text)
            ' Checked is set on the program's UI thread through OnUi, since Type works only on
            ' text boxes.
            Driver.OnUi(restore, Sub() restore.rdbAttach.Checked = True)
            Dim oldMdf As String = old & "\ECUS5VNACCS_data.mdf"

            ' A data file already in the folder without its log file: the attach fails, and the old
            ' database is attached again.
            Dim target As String = Path.Combine(app.Folder, "New")
            Directory.CreateDirectory(target)
            ' The data file exists here but the log file named on the next lines does not, so the
            ' attach fails.
            File.WriteAllText(Path.Combine(target, "ECUS5VNACCS_data.mdf"), "new data")
            app.Type(restore.txtFileData, target & "\ECUS5VNACCS_data.mdf")
            app.Type(restore.txtFileLog, target & "\ECUS5VNACCS_log.ldf")
            app.Type(restore.txtPathData, target)
            app.Click(restore.PictureBox4)
            app.Answer(DialogResult.Yes)
            Assert.Contains("Unable to open the physical file", app.Answer(DialogResult.OK))
            Assert.StartsWith("Có lỗi khi thực hiện Attach", app.Answer(DialogResult.OK))
            ' WaitFor polls until one record appears: SingleOrDefault gives Nothing while none is
            ' attached, and WaitFor treats Nothing as not ready. Index 2 shows that the old data
            ' file is attached again.
            Assert.Equal(oldMdf, Driver.WaitFor(Function() Driver.Databases("MSSQLSERVER").SingleOrDefault())(2))

            ' PictureBox2 and PictureBox3 pick the old data and log files as the source files.
            app.Click(restore.PictureBox2)
            app.PickFile(Path.Combine(old, "ECUS5VNACCS_data.mdf"))
            app.Click(restore.PictureBox3)
            app.PickFile(Path.Combine(old, "ECUS5VNACCS_log.ldf"))
            ' A folder that cannot be made: the copy fails, and the old database is attached again.
            app.Type(restore.txtPathData, "/proc/none")
            app.Click(restore.PictureBox4)
            app.Answer(DialogResult.Yes)
            Assert.StartsWith("Có lỗi khi thực hiện Coppy File", app.Answer(DialogResult.OK))
            Assert.Equal(oldMdf, Driver.WaitFor(Function() Driver.Databases("MSSQLSERVER").SingleOrDefault())(2))

            app.Type(restore.txtPathData, target)
            app.Click(restore.PictureBox4)
            ' With a usable folder, the existing-database question appears, and Yes copies the
            ' picked files into the folder and attaches them from there.
            Assert.StartsWith("CSDL ECUS5VNACCS đã có", app.Answer(DialogResult.Yes))
            Assert.Equal("Đã tạo xong CSDL ECUS5VNACCS", app.Answer(DialogResult.OK))
            Driver.WaitFor(Function() Not app.IsOpen("frmRestorData"))
            Assert.Equal("old log", File.ReadAllText(Path.Combine(target, "ECUS5VNACCS_log.ldf")))
            Assert.Equal(target & "\ECUS5VNACCS_data.mdf", Driver.Databases("MSSQLSERVER").Single()(2))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreFromFileBackupRestoresSetFiveBesideSetupExeOverTheExistingDatabase()
        Driver.StartSqlStandIn()
        DropDatabase()
        ' The backup is written under Application.StartupPath instead of app.Folder, so the
        ' Finally deletes it by hand.
        Dim bak As String = Path.Combine(Application.StartupPath, "ECUS5VNACCS_DB.bak")
        Driver.WriteBackup(bak, 1, "set one", "set one")
        ' WriteBackup opens the archive in Update mode, so set 5 is added beside set 1 in the same
        ' file. The "set five" marker shows which set was restored.
        Driver.WriteBackup(bak, 5, "set five", "set five log")
        Try
            Using app As New Driver()
                Dim form As Setup.frmDatabase = OpenDatabase(app)
                Dim target As String = Path.Combine(app.Folder, "Bundled")
                app.Type(form.txtPath, target)
                ' RestoreFromFileBackup has no button here, so Run calls it on the UI thread
                ' without waiting for its message boxes.
                app.Run(form, AddressOf form.RestoreFromFileBackup)
                Assert.Equal("Bạn có chắc chắn muốn tạo CSDL không?", app.Answer(DialogResult.Yes))
                Assert.Equal("Đã tạo xong CSDL ECUS5VNACCS", app.Answer(DialogResult.OK))
                ' This reads ECUS5VNACCS_Data.mdf with a capital D, a different name from the
                ' create path's ECUS5VNACCS_data.mdf on a case-sensitive file system.
                Assert.Equal("set five", File.ReadAllText(Path.Combine(target, "ECUS5VNACCS_Data.mdf")))
                Dim crdate As DateTime = DateTime.Parse(Driver.Databases("MSSQLSERVER").Single()(1))

                app.Run(form, AddressOf form.RestoreFromFileBackup)
                ' On the second run the question includes the crdate of the database the first run
                ' attached.
                Assert.Contains(FormatDateTime(crdate, DateFormat.GeneralDate), app.Answer(DialogResult.Yes))
                Assert.Equal("Đã tạo xong CSDL ECUS5VNACCS", app.Answer(DialogResult.OK))
                Assert.Single(Driver.Databases("MSSQLSERVER"))

                ' The program cannot create its files under /sys, so it reports that permissions
                ' are missing.
                app.Type(form.txtPath, "/sys")
                app.Run(form, AddressOf form.RestoreFromFileBackup)
                app.Answer(DialogResult.Yes)
                Assert.Contains("Bạn không có đầy đủ quyền tạo CSDL", app.Answer(DialogResult.OK))
            End Using
        Finally
            File.Delete(bak)
        End Try
    End Sub
End Class

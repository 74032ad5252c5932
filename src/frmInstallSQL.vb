Imports System.ComponentModel
Imports System.Net
Imports System.Timers
Imports InstallSQLExpress

''' <summary>
''' Form that makes sure the installer file exists locally with at least the required length,
''' downloading it when needed, then runs the install on a BackgroundWorker while a timer rotates
''' pictures; when it closes it opens the next form based on its flags.
''' </summary>
Public Class frmInstallSQL
    ''' <summary>
    ''' Index of the picture currently shown, cycling 1 to 4 in tmr_Elapsed.
    ''' </summary>
    Dim Idx As Integer = 1
    ''' <summary>
    ''' Tick counter incremented once per timer tick; the picture changes whenever it is a multiple
    ''' of 15.
    ''' </summary>
    Dim second As Integer = 1
    Dim tmr As System.Timers.Timer
    Dim bgw_CaiSQL As BackgroundWorker
    ''' <summary>
    ''' Server name passed by reference to the install call; it starts as the machine name.
    ''' </summary>
    Dim outServerAddr As String = My.Computer.Name
    ''' <summary>
    ''' Message filled by the install call, shown to the user when the install reports failure.
    ''' </summary>
    Dim outKetQua As String = ""
    ''' <summary>
    ''' Result of the install call; read on completion and again in FormClosed to pick the next
    ''' form.
    ''' </summary>
    Dim isCaiDatThanhCong As Boolean = False
    ''' <summary>
    ''' Public so callers can set it; when true, closing opens frmDatabase whatever the install
    ''' result.
    ''' </summary>
    Public isTaoDB As Boolean = False
    ''' <summary>
    ''' Thread running StartInstall; aborted once the installation succeeds.
    ''' </summary>
    Dim myThread As Threading.Thread
#Region "Tải bộ cài và cài đặt SQL"
    'eProgressChanged : Theo dõi tiến trình tải bộ cài SQL
    Private Sub eProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        Try
            ' Math.Min caps the value at 100 before assigning it to the bar.
            pgbStatus.Value = Math.Min(e.ProgressPercentage, 100)
        Catch ex As Exception
            lblStatus.Text = ex.Message
            lblStatus.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub eDownloadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Try
            ' The WebClient is disposed as soon as the download ends, whether or not it succeeded.
            CType(sender, WebClient).Dispose()
            ' A missing file, or one shorter than 115763632 bytes, counts as a failed or cut-off
            ' download; the install is not started and the form stays open.
            If Not FileIO.FileSystem.FileExists(AppStartupPath & "\SQLEXPR_x86_SP2_R2.exe") Then
                lblStatus.Text = "Tải bộ cài không thành công."
                lblStatus.ForeColor = Color.Red
                Return
            End If
            If FileIO.FileSystem.GetFileInfo(AppStartupPath & "\SQLEXPR_x86_SP2_R2.exe").Length < 115763632 Then
                lblStatus.Text = "Tải bộ cài không thành công."
                lblStatus.ForeColor = Color.Red
                Return
            End If
            ' Same worker setup as at the end of StartInstall, so the install starts the same way
            ' whether the file was already present or just downloaded.
            bgw_CaiSQL = New BackgroundWorker
            AddHandler bgw_CaiSQL.DoWork, AddressOf bgw_CaiSQL_DoWork
            AddHandler bgw_CaiSQL.ProgressChanged, AddressOf bgw_CaiSQL_ProgressChanged
            AddHandler bgw_CaiSQL.RunWorkerCompleted, AddressOf bgw_CaiSQL_RunWorkerCompleted
            bgw_CaiSQL.WorkerReportsProgress = True
            bgw_CaiSQL.WorkerSupportsCancellation = True
            bgw_CaiSQL.RunWorkerAsync()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'bgw_CaiSQL_DoWork : Tiến trình trạng thái cài SQL
    Private Sub bgw_CaiSQL_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            ' Runs on the worker thread; the worker and status label are handed to the install
            ' call, and its Boolean result plus the by-reference outServerAddr and outKetQua are
            ' read later in RunWorkerCompleted.
            isCaiDatThanhCong = InstallSQLExpress.clsSQL.Install(InstanceName, outServerAddr, outKetQua, bgw_CaiSQL, lblStatus)
        Catch ex As Exception
            bgw_CaiSQL.CancelAsync()
            bgw_CaiSQL.Dispose()
            MsgBox(ex.Message)
        End Try
    End Sub

    'bgw_CaiSQL_ProgressChanged : Trạng thái cài đặt SQL
    Private Sub bgw_CaiSQL_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        Try
            pgbStatus.Value = Math.Min(e.ProgressPercentage, 100)
        Catch ex As Exception
            bgw_CaiSQL.CancelAsync()
            bgw_CaiSQL.Dispose()
            lblStatus.Text = ex.Message
            lblStatus.ForeColor = Color.Red
        End Try
    End Sub
    'bgw_CaiSQL_RunWorkerCompleted : Hoàn tất cài đặt SQL
    Private Sub bgw_CaiSQL_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            ' On success the global connection settings point at ECUS5VNACCS on the local named
            ' instance, e.g. machine PC01 and instance X give server PC01\X, signed in as sa with
            ' the password from settings.
            If isCaiDatThanhCong = True Then
                glbDatabaseName = "ECUS5VNACCS"
                glbDatabaseServer = My.Computer.Name & "\" & InstanceName
                glbDatabaseUser = "sa"
                glbDatabasePassword = My.Settings.SaPassword
                ' Timer and install thread are stopped before closing; Close goes through Invoke
                ' so it runs on the form's UI thread.
                tmr.Stop()
                myThread.Abort()
                GC.Collect()
                Me.Invoke(New MethodInvoker(AddressOf Me.Close))
            Else
                ' On failure the form stays open and only the message is shown.
                MsgBox(outKetQua)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        
    End Sub
#End Region
    Private Sub frmInstallSQL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Lets the timer and install thread update controls directly instead of marshalling to
            ' the UI thread.
            CheckForIllegalCrossThreadCalls = False
            ' 1000 ms interval, so tmr_Elapsed runs about once a second on a thread-pool thread.
            tmr = New System.Timers.Timer(1000)
            AddHandler tmr.Elapsed, AddressOf tmr_Elapsed
            tmr.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub frmInstallSQL_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Started from Shown, after the form is first displayed; IsBackground means the thread
            ' does not keep the process alive.
            myThread = New Threading.Thread(AddressOf StartInstall)
            myThread.SetApartmentState(Threading.ApartmentState.STA)
            myThread.IsBackground = True
            myThread.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub StartInstall()
        Try
            ' Both download branches write to the same path and return; eDownloadCompleted then
            ' re-checks the file and starts the install, so this method only installs directly
            ' when a complete file is already present.
            If Not FileIO.FileSystem.FileExists(AppStartupPath & "\SQLEXPR_x86_SP2_R2.exe") Then
                lblStatus.Text = "Đang tiến hành tải bộ cài SQL từ trang chủ. Vui lòng không ngắt kết nối Internet."
                Dim dlkSQLServer As New WebClient
                AddHandler dlkSQLServer.DownloadProgressChanged, AddressOf eProgressChanged
                AddHandler dlkSQLServer.DownloadFileCompleted, AddressOf eDownloadCompleted
                dlkSQLServer.DownloadFileAsync(New Uri("https://download.microsoft.com/download/0/4/B/04BE03CD-EAF3-4797-9D8D-2E08E316C998/SQLEXPR_x86_ENU.exe"), AppStartupPath & "\SQLEXPR_x86_SP2_R2.exe")
                Return
            End If
            ' A file shorter than the expected length is treated as partial and downloaded again
            ' over the same path.
            If FileIO.FileSystem.GetFileInfo(AppStartupPath & "\SQLEXPR_x86_SP2_R2.exe").Length < 115763632 Then
                lblStatus.Text = "Đang tiến hành tải bộ cài SQL từ trang chủ. Vui lòng không ngắt kết nối Internet."
                Dim dlkSQLServer As New WebClient
                AddHandler dlkSQLServer.DownloadProgressChanged, AddressOf eProgressChanged
                AddHandler dlkSQLServer.DownloadFileCompleted, AddressOf eDownloadCompleted
                dlkSQLServer.DownloadFileAsync(New Uri("https://download.microsoft.com/download/0/4/B/04BE03CD-EAF3-4797-9D8D-2E08E316C998/SQLEXPR_x86_ENU.exe"), AppStartupPath & "\SQLEXPR_x86_SP2_R2.exe")
                Return
            End If
            bgw_CaiSQL = New BackgroundWorker
            AddHandler bgw_CaiSQL.DoWork, AddressOf bgw_CaiSQL_DoWork
            AddHandler bgw_CaiSQL.ProgressChanged, AddressOf bgw_CaiSQL_ProgressChanged
            AddHandler bgw_CaiSQL.RunWorkerCompleted, AddressOf bgw_CaiSQL_RunWorkerCompleted
            bgw_CaiSQL.WorkerReportsProgress = True
            bgw_CaiSQL.WorkerSupportsCancellation = True
            bgw_CaiSQL.RunWorkerAsync()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub tmr_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs)
        Try
            ' second starts at 1, so the first change comes on the 14th tick, about 14 seconds in,
            ' then every 15 ticks.
            second += 1
            If second Mod 15 = 0 Then
                ' Idx picks the next picture: 1 shows Pic2, 2 shows Pic3, 3 shows pic4, 4 shows
                ' Pic1, so the four pictures loop in order.
                If Idx = 1 Then
                    ptbHienThi.BackgroundImage = My.Resources.Pic2
                    Idx = 2
                ElseIf Idx = 2 Then
                    ptbHienThi.BackgroundImage = My.Resources.Pic3
                    Idx = 3
                ElseIf Idx = 3 Then
                    ptbHienThi.BackgroundImage = My.Resources.pic4
                    Idx = 4
                ElseIf Idx = 4 Then
                    ptbHienThi.BackgroundImage = My.Resources.Pic1
                    Idx = 1
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmInstallSQL_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmr.Dispose()
        ' isTaoDB takes priority; otherwise a successful install leads to frmLogin, and anything
        ' else, including closing before the install finishes, returns to frmSetup.
        If isTaoDB = True Then
            frmDatabase.Show()
        ElseIf isCaiDatThanhCong = True Then
            frmLogin.Show()
        Else
            frmSetup.Show()
        End If
    End Sub

    Private Sub frmInstallSQL_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The Alt+F4 key press is suppressed in this handler.
        If (e.KeyCode = Keys.F4 And e.Alt = True) Then
            e.SuppressKeyPress = True
        End If
    End Sub
End Class

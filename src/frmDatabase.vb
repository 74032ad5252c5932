''' <summary>
''' Lets the user create or restore a SQL Server database named ECUS5VNACCS. Creation, path
''' validation and load-time setup are passed to the shared ClsDatabase instance objForm. Load_Bg
''' queries the server's database list to check the connection and sets the background.
''' RestoreFromFileBackup restores a .bak file from the application folder into the folder typed in
''' txtPath, and it first detaches any existing copy if the user confirms. Edits to txtPath keep
''' objForm's data and log file paths in step, and picture boxes act as image buttons that change
''' image on hover.
''' </summary>
Public Class frmDatabase
    Public objForm As New ClsDatabase
    Private Sub cmbCreateNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        objForm.CreateData()
    End Sub
    Private Sub cmbRestor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmRestorData.Show()
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' objForm.Form_Load runs before Load_Bg, so the database check happens after the helper's own
    ''' setup.
    ''' </summary>
    Private Sub frmDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objForm.Form_Load()
        Load_Bg()

    End Sub
    Private Sub Load_Bg()
        Try
            ' A missing DataSet or an empty Tables collection counts as a connection failure. An
            ' empty result table, meaning the database is absent, still sets the background. Any
            ' exception is swallowed, and the background is left unchanged.
            Dim dsCheck As DataSet = SQLOpenDataSet("SELECT * FROM SysDatabases WHERE name='ECUS5VNACCS'", "LIST_DB")
            Dim tblCheck As DataTable = Nothing
            If dsCheck IsNot Nothing AndAlso dsCheck.Tables.Count > 0 Then tblCheck = dsCheck.Tables(0)
            If tblCheck Is Nothing Then
                MsgBox("Không lấy được dữ liệu thông tin CSDL. Kiểm tra chuỗi kết nối.")
            Else
                Me.BackgroundImage = My.Resources.TaoMoiCSDL
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub txtPath_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPath.Validated
        objForm.txtPath_Leave()
    End Sub

    ''' <summary>
    ''' Each picture box shows its image with suffix 2 while hovered and suffix 1 otherwise.
    ''' </summary>
    Private Sub PictureBox2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        Me.PictureBox2.Image = My.Resources.Nut_Dong2
    End Sub

    Private Sub PictureBox2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        Me.PictureBox2.Image = My.Resources.Nut_Dong1
    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        Me.PictureBox1.Image = My.Resources.Nut_KhoiPhucCSDL2
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Me.PictureBox1.Image = My.Resources.Nut_KhoiPhucCSDL1
    End Sub

    Private Sub PictureBox4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseEnter
        Me.PictureBox4.Image = My.Resources.Nut_TaomoiCSDL2
    End Sub

    Private Sub PictureBox4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseLeave
        Me.PictureBox4.Image = My.Resources.Nut_TaomoiCSDL1
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        objForm.CreateData()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Unlike cmbRestor_Click's Show, this opens the restore form modally and blocks this form
        ' until it closes.
        frmRestorData.ShowDialog()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.Close()
    End Sub

    Private Sub frmDatabase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then OpenGuide()
    End Sub
    Public Sub RestoreFromFileBackup()
        Try
            ' The backup must sit beside the executable under this fixed name, or the method stops
            ' before touching the server.
            Dim strPathBackup As String = Application.StartupPath & "\ECUS5VNACCS_DB.bak"
            If Not FileIO.FileSystem.FileExists(strPathBackup) Then
                MsgBox("Không tồn tại file SQL Back Up tại đường dẫn " & strPathBackup, MsgBoxStyle.Information, "Thông báo")
                Exit Sub
            End If
            ' Tables(0) is indexed directly, so an empty DataSet throws into the outer Catch,
            ' which shows the exception message instead of the connection hint below.
            Dim tblCheck As DataTable = SQLOpenDataSet("SELECT * FROM SysDatabases WHERE name='ECUS5VNACCS'", "LIST_DB").Tables(0)

            If tblCheck Is Nothing Then
                MsgBox("Không lấy được dữ liệu thông tin CSDL. Kiểm tra chuỗi kết nối.")
                Exit Sub
            End If
            ' A returned row means the database exists, and its crdate column is shown in the
            ' confirmation.
            If tblCheck.Rows.Count > 0 Then
                Dim result As DialogResult = MsgBox("Cơ sở dữ liệu ECUS5VNACCS đã tồn tại. Ðuợc tạo vào lúc " & FormatDateTime(tblCheck.Rows(0)("crdate"), DateFormat.GeneralDate) & vbNewLine & "Nếu thực hiện tạo lại CSDL ECUS5VNACCS thì toàn bộ dữ liệu cũ sẽ bị mất. Bạn có muốn thực hiện không", MsgBoxStyle.YesNo)
                If result = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    Try
                        ' Switching to single user with immediate rollback ends other sessions so
                        ' the detach can run. Failures here are ignored, because the REPLACE
                        ' option of the later restore overwrites the database anyway.
                        SQLExecuteSQL_2("ALTER DATABASE ECUS5VNACCS SET SINGLE_USER WITH ROLLBACK IMMEDIATE EXEC sp_detach_db @dbname = 'ECUS5VNACCS',@skipchecks = 'true'")
                    Catch ex As Exception
                    End Try

                End If
            Else        '-- Chua ton tai CSDL
                Dim MsgValue As MsgBoxResult = MsgBox("Bạn có chắc chắn muốn tạo CSDL không?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Thông báo")
                If MsgValue = MsgBoxResult.No Then Exit Sub
            End If

            ' Both the success path and the Catch restore the cursor, so an error does not leave
            ' it busy.
            myMouseBusy(Me)

            CreateFolder(Me.txtPath.Text)
            ' Old files at the target paths are deleted so that the MOVE clauses can write there,
            ' including files left behind by the detach above.
            If FileIO.FileSystem.FileExists(Trim(txtPath.Text) & "\ECUS5VNACCS_Data.mdf") Then FileIO.FileSystem.DeleteFile(Trim(txtPath.Text) & "\ECUS5VNACCS_Data.mdf")
            If FileIO.FileSystem.FileExists(Trim(txtPath.Text) & "\ECUS5VNACCS_Log.ldf") Then FileIO.FileSystem.DeleteFile(Trim(txtPath.Text) & "\ECUS5VNACCS_Log.ldf")
            ' FILE = 5 picks the fifth backup set in the .bak. MOVE relocates the logical data and
            ' log files into the chosen folder. Quotes are doubled for the SQL literal, so a
            ' folder C:\My'Db becomes 'C:\My''Db\ECUS5VNACCS_Data.mdf'.
            strSQL = "RESTORE DATABASE ECUS5VNACCS" & _
            "    FROM DISK='" & Replace(Trim(strPathBackup), "'", "''") & "'" & _
            "    WITH FILE = 5,  " & _
            "   Move 'ECUS5VNACCS_Data' TO '" & Replace(Trim(txtPath.Text), "'", "''") & "\ECUS5VNACCS_Data.mdf'," & _
            "    Move 'ECUS5VNACCS_Log' TO '" & Replace(Trim(txtPath.Text), "'", "''") & "\ECUS5VNACCS_Log.ldf',  " & _
            "NOUNLOAD, STATS = 5, REPLACE"

            SQLExecuteSQL(strSQL, txtPath.Text)
            myMouseFree(Me)
            MsgBox("Đã tạo xong CSDL ECUS5VNACCS", MsgBoxStyle.Information, "Thông báo")
            ' The background is refreshed after the restore, whether it succeeded or failed.
            Load_Bg()
        Catch ex As Exception
            myMouseFree(Me)
            MsgBox(ex.Message, MsgBoxStyle.Information, "Thông báo")
            Load_Bg()
        End Try

    End Sub
    Private Sub btnBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowser.Click
        Dim dlg As New FolderBrowserDialog
        ' Cancelling leaves the current path as it was.
        If dlg.ShowDialog = DialogResult.Cancel Then
        Else
            txtPath.Text = dlg.SelectedPath
        End If
    End Sub

    Private Sub txtPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged
        ' This fires on every edit and on each browse result, so objForm's file paths always
        ' follow the box. A trailing backslash in the text produces a doubled separator.
        objForm.PathDataMDF = Me.txtPath.Text & "\" & FileMDF
        objForm.PathDataLDF = Me.txtPath.Text & "\" & FileLDF
    End Sub

End Class

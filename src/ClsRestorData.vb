' Restores a fixed-named SQL Server database in one of two ways: from a backup file with RESTORE
' DATABASE, or by copying an existing .mdf/.ldf pair into the data folder and attaching it.
' Form_Load fills the data folder box, selects backup mode and writes the existence report to
' txtMess. The two radio handlers then switch which inputs are enabled. CreateData runs the attach
' path in order: it re-checks existence, detaches the current database if there is one, calls
' CopyFile and then AttachData, and on failure re-attaches the previously recorded files. All SQL
' goes through the shared connection and the shared strSQL variable, and errors are shown in
' message boxes rather than thrown.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Public Class ClsRestorData
    Private Msg As String
    ''' <summary>
    ''' True when the last existence check found the database; it stays False when that check threw,
    ''' because CheckECUSExist returns False on error.
    ''' </summary>
    Private IsECUSExist As Boolean
    ''' <summary>
    ''' Because rdbBackup is checked before both handlers run, both handlers leave the backup inputs
    ''' enabled and the attach inputs disabled.
    ''' </summary>
    Public Sub Form_Load()
        frmRestorData.txtPathData.Text = PathData
        frmRestorData.rdbBackup.Checked = True
        frmRestorData.rdbAttach.Checked = False
        rdbBackupCheck()
        rdbAttachCheck()

        ' Read at load for txtMess. CreateData reads it again before it decides whether to detach
        ' first.
        IsECUSExist = CheckECUSExist()
    End Sub
    Public Sub rdbAttachCheck()
        ' Both handlers enable the same set for the same choice, so either may run on a change.
        If frmRestorData.rdbBackup.Checked = False Then
            frmRestorData.txtFileBackup.Enabled = False
            frmRestorData.cmbBackup.Enabled = False
            frmRestorData.txtFileData.Enabled = True
            frmRestorData.txtFileLog.Enabled = True
            frmRestorData.cmbAttach.Enabled = True
        Else
            frmRestorData.txtFileBackup.Enabled = True
            frmRestorData.cmbBackup.Enabled = True
            frmRestorData.txtFileData.Enabled = False
            frmRestorData.txtFileLog.Enabled = False
            frmRestorData.cmbAttach.Enabled = False
        End If
    End Sub
    Public Sub rdbBackupCheck()
        If frmRestorData.rdbAttach.Checked = False Then
            frmRestorData.txtFileBackup.Enabled = True
            frmRestorData.cmbBackup.Enabled = True
            frmRestorData.txtFileData.Enabled = False
            frmRestorData.txtFileLog.Enabled = False
            frmRestorData.cmbAttach.Enabled = False
        Else
            frmRestorData.txtFileData.Enabled = True
            frmRestorData.txtFileLog.Enabled = True
            frmRestorData.cmbAttach.Enabled = True
            frmRestorData.txtFileBackup.Enabled = False
            frmRestorData.cmbBackup.Enabled = False
        End If
    End Sub
    Public Sub SelectFileBackup()
        Dim FileName As String = ""
        ' The empty filter lets any file type be picked as a backup. A cancelled dialog writes an
        ' empty path, which RestoreFromFileBackup rejects.
        frmRestorData.ofdOpenFile.Filter = ""
        If frmRestorData.ofdOpenFile.ShowDialog() = DialogResult.OK Then
            FileName = frmRestorData.ofdOpenFile.FileName
        End If
        frmRestorData.txtFileBackup.Text = FileName
    End Sub
    Public Sub SelectFileAttach()
        Dim FileName As String = ""
        If frmRestorData.ofdOpenFile.ShowDialog() = DialogResult.OK Then
            FileName = frmRestorData.ofdOpenFile.FileName
        End If
        ' This also catches a cancelled dialog: an empty name fails the .MDF test, so both boxes
        ' keep their earlier values.
        If UCase(Right(FileName, 4)) <> ".MDF" Then
            MsgBox("File chọn không đúng định dạng", MsgBoxStyle.Information, "Thông Báo")
            Exit Sub
        End If
        frmRestorData.txtFileData.Text = FileName
        ' The log path is built by upper-casing the data path and swapping the suffix, e.g.
        ' "D:\Old\X_Data.mdf" becomes "D:\OLD\X_Log.LDF". A name without DATA.MDF in it is copied
        ' unchanged apart from case.
        frmRestorData.txtFileLog.Text = Replace(UCase(frmRestorData.txtFileData.Text), "DATA.MDF", "Log.LDF")

    End Sub
    ''' <summary>
    ''' Looks the database up by name in the server catalogue and writes an explanation into
    ''' txtMess: blue with its creation time when it is present, red when it is absent. Returns
    ''' whether a row was found; any error is shown and yields False.
    ''' </summary>
    Private Function CheckECUSExist() As Boolean
        CheckECUSExist = False
        Dim isExist As Boolean = False
        Dim rsTmp As New DataSet
        ' The text is built in this local variable, so the class-level Msg is left untouched.
        Dim Msg As String
        Try
            ' The shared connection is reopened only when closed, so this can be called again from
            ' CreateData without error.
            If glbConn.State = ConnectionState.Closed Then glbConn.Open()
            strSQL = "Select *  From SysDatabases Where name='ECUS5VNACCS'"
            rsTmp = SQLOpenDataSet(strSQL, "ECUS5VNACCS")
            If rsTmp.Tables(0).Rows.Count > 0 Then
                isExist = True
                Dim shTmp As DataRow
                shTmp = rsTmp.Tables(0).Rows(0)
                Msg = "Cơ sở dữ liệu ECUS5VNACCS đã có" & vbCrLf
                Msg = Msg & "Đã được tạo vào hồi:" & FormatDateTime(shTmp.Item("crdate"), DateFormat.GeneralDate) & vbCrLf
                Msg = Msg & "Nếu thực hiện tạo lại CSDL ECUS5VNACCS thì toàn bộ dữ liệu cũ sẽ bị mất" & vbCrLf
                Msg = Msg & "-Chọn nút Tạo mới CSDL ECUS5VNACCS  để tạo mới" & vbCrLf
                Msg = Msg & "-Chọn nút Khôi phục CSDL ECUS5VNACCS  để khôi phục lại file dữ liệu đã có trong máy" & vbCrLf
                Msg = Msg & "-Chọn nút Bỏ qua để không thực hiện nữa" & vbCrLf
                frmRestorData.txtMess.ForeColor = Color.Blue
            Else
                Msg = "CSDL ECUS5VNACCS chưa có" & vbCrLf
                Msg = Msg & "Để tạo mới CSDL ECUS5VNACCS bạn chọn nút Tạo mới " & vbCrLf
                frmRestorData.txtMess.ForeColor = Color.Red
            End If
            frmRestorData.txtMess.Text = Msg
            CheckECUSExist = isExist
        Catch ex As Exception
            MsgBox("Có lỗi: " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "CheckECUSExist")
        End Try
    End Function
    ''' <summary>
    ''' Places the chosen data and log files under the fixed names in txtPathData, overwriting any
    ''' existing files. Returns True once the copies are done, or False after showing the error. The
    ''' path comparisons ignore case.
    ''' </summary>
    Private Function CopyFile() As Boolean
        CopyFile = False
        Try
            ' The folder is created first because File.Copy does not create missing directories.
            CreateFolder(frmRestorData.txtPathData.Text)
            ' A chosen file that already sits at its target path is not copied; the other one still is.
            If UCase(frmRestorData.txtFileData.Text) = UCase(frmRestorData.txtPathData.Text & "\ECUS5VNACCS_data.mdf") Then
                If UCase(frmRestorData.txtFileLog.Text) <> UCase(frmRestorData.txtPathData.Text & "\ECUS5VNACCS_log.LDF") Then File.Copy(frmRestorData.txtFileLog.Text, frmRestorData.txtPathData.Text & "\ECUS5VNACCS_log.LDF", True)
                CopyFile = True
                Exit Function
            End If
            If UCase(frmRestorData.txtFileLog.Text) = UCase(frmRestorData.txtPathData.Text & "\ECUS5VNACCS_log.LDF") Then
                File.Copy(frmRestorData.txtFileData.Text, frmRestorData.txtPathData.Text & "\ECUS5VNACCS_data.mdf", True)
                CopyFile = True
                Exit Function
            End If
            File.Copy(frmRestorData.txtFileData.Text, frmRestorData.txtPathData.Text & "\ECUS5VNACCS_data.mdf", True)
            File.Copy(frmRestorData.txtFileLog.Text, frmRestorData.txtPathData.Text & "\ECUS5VNACCS_log.LDF", True)
            CopyFile = True
        Catch ex As Exception
            MsgBox("Có lỗi khi thực hiện Coppy File" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "Thông báo")
        End Try
    End Function

    ''' <summary>
    ''' Runs sp_attach_db with each argument's single quotes doubled, so a path such as
    ''' "D:\Bob's\X.mdf" stays inside its N'' literal. Returns True on success and False after a
    ''' message, and callers rely on that result instead of an exception.
    ''' </summary>
    Private Function AttachData(ByVal DataName As String, ByVal PathMDF As String, ByVal PathLDF As String) As Boolean
        Try
            strSQL = "sp_attach_db N'" & Replace(DataName, "'", "''") & "' , N'" & Replace(PathMDF, "'", "''") & "', N'" & Replace(PathLDF, "'", "''") & "'"
            SQLExecuteSQL(strSQL)

            Return True
        Catch ex As Exception
            ' The result is still False even if showing the message itself fails.
            Try
                MsgBox("Có lỗi khi thực hiện Attach Du lieu" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "AttackData")
            Catch ex1 As Exception
                AttachData = False
                Exit Function
            End Try
            AttachData = False
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Requires a non-blank backup path and a Yes answer. It then restores the fixed-named database
    ''' from the backup, moving its logical files to fixed file names in the data folder. STATS=10
    ''' makes the server report progress every 10 percent.
    ''' </summary>
    Public Sub RestoreFromFileBackup()
        Try
            If Trim(frmRestorData.txtFileBackup.Text) = "" Then
                MsgBox("Bạn chưa chọn file sao lưu đã có", MsgBoxStyle.Information, "Thông báo")
                Exit Sub
            End If
            Dim rtn As MsgBoxResult
            rtn = MsgBox("Bạn có chắc chắn muốn tạo mới CSDL không?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Thông báo")
            If rtn = MsgBoxResult.No Then
                Exit Sub
            End If
            myMouseBusy(frmRestorData)
            CreateFolder(frmRestorData.txtPathData.Text)
            ' The MOVE clauses name logical files ending in _Data and _log. A backup whose logical
            ' names differ makes the server raise an error, which the Catch below reports.
            strSQL = "RESTORE DATABASE ECUS5VNACCS    FROM DISK='" & Replace(Trim(frmRestorData.txtFileBackup.Text), "'", "''") & "'    WITH      Move " & _
                    "'ECUS5VNACCS_Data' TO '" & Replace(Trim(frmRestorData.txtPathData.Text), "'", "''") & "\ECUS5VNACCS_data.mdf',    Move 'ECUS5VNACCS_log' " & _
                        "TO '" & Replace(Trim(frmRestorData.txtPathData.Text), "'", "''") & "\ECUS5VNACCS_log.ldf',STATS=10  "
            SQLExecuteSQL(strSQL)
            myMouseFree(frmRestorData)
            MsgBox("Đã tạo xong CSDL ECUS5VNACCS ", MsgBoxStyle.Information, "Thông báo")

        Catch ex As Exception
            ' The busy cursor is released on both the success and the error path.
            myMouseFree(frmRestorData)
            MsgBox("Có lỗi khi thực hiện tạo dữ liệu" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "Thông báo")
            Exit Sub
        End Try
    End Sub
    Public Sub CreateData()
        Try
            ' SelectFileAttach fills both boxes together, but either could still have been edited
            ' to blank.
            If Trim(frmRestorData.txtFileData.Text) = "" Or Trim(frmRestorData.txtFileLog.Text) = "" Then
                MsgBox("Bạn chưa chọn file CSDL đã có", MsgBoxStyle.Information, "Thông báo")
                Exit Sub
            End If

            Dim rtn As MsgBoxResult
            ' The check is repeated here because the database may have been created or removed
            ' since the form loaded.
            IsECUSExist = CheckECUSExist()
            If IsECUSExist = True Then
                rtn = MsgBox("CSDL ECUS5VNACCS đã có bạn có chắc chắn muốn tạo lại không?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Thông báo")
                If rtn = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            myMouseBusy(frmRestorData)
            Dim oldFiles As DataTable = Nothing
            If IsECUSExist = True Then
                ' Detaching first releases the server's hold on the files so they can be
                ' overwritten, and frees the name for the attach below. The old files are noted
                ' (data file first) so that the old database can be attached again if that fails.
                oldFiles = SQLOpenDataSet("Select physical_name From sys.master_files Where database_id = DB_ID('ECUS5VNACCS') Order By type", "FILES").Tables(0)
                strSQL = "EXEC sp_detach_db @dbname = 'ECUS5VNACCS'"
                SQLExecuteSQL(strSQL)
            End If
            ' The cursor must be freed here because CopyFile and AttachData report their own
            ' errors and do not throw.
            If CopyFile() = False OrElse AttachData("ECUS5VNACCS", frmRestorData.txtPathData.Text & "\ECUS5VNACCS_data.mdf", frmRestorData.txtPathData.Text & "\ECUS5VNACCS_log.ldf") = False Then
                ' This runs only when a database was detached earlier; with no prior database, a
                ' failure just leaves none attached.
                If oldFiles IsNot Nothing Then AttachData("ECUS5VNACCS", oldFiles.Rows(0)(0), oldFiles.Rows(1)(0))
                myMouseFree(frmRestorData)
                Exit Sub
            End If
            myMouseFree(frmRestorData)
            MsgBox("Đã tạo xong CSDL ECUS5VNACCS", MsgBoxStyle.Information, "Thông báo")
            ' The form closes only after a successful attach.
            frmRestorData.Close()
        Catch ex As Exception
            myMouseFree(frmRestorData)
            MsgBox("Có lỗi khi thực hiện tạo mới CSDL ECUS5VNACCS" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "CreateData")
        End Try
    End Sub

End Class

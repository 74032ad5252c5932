' Sets up the ECUS5VNACCS database on a SQL Server through the shared connection glbConn. Template
' data and log files are copied from the application's Data folder into the folder typed on
' frmDatabase, any existing attachment is detached, and the files are attached under that name.
' Form_Load or txtPath_Leave builds PathDataMDF and PathDataLDF from the path box, and CreateData
' and CopyFile use those fields without rebuilding them. IsECUSExist is shared by CreateData and
' CopyFile: CopyFile clears it after it detaches, which stops CreateData from detaching a second
' time. Errors are reported in message boxes rather than thrown.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

Public Class ClsDatabase

#Region "Bien Public"
    ''' <summary>
    ''' Full path of the data file, built as the path box text, a backslash and FileMDF; Nothing
    ''' until Form_Load or txtPath_Leave sets it.
    ''' </summary>
    Public PathDataMDF As String
    Public PathDataLDF As String
    ''' <summary>
    ''' Whether the server had the database at the last check; set by Form_Load and CreateData,
    ''' cleared by CopyFile after it detaches.
    ''' </summary>
    Private IsECUSExist As Boolean
#End Region


#Region "Procedure-Funtion xu ly"
    ''' <summary>
    ''' Returns True only when sysdatabases holds a row named ECUS5VNACCS. On any error it shows the
    ''' error and returns False, the default Boolean.
    ''' </summary>
    Public Shared Function CheckECUSExist() As Boolean
        Dim result As Boolean = False

        Dim aDtsTemp As New DataSet
        Dim aDr As DataRow
        Dim ErrorStr As String
        Try
            ' The shared connection is opened if needed and left open afterwards.
            If glbConn.State = ConnectionState.Closed Then
                glbConn.Open()
            End If

            ' sysdatabases is the server-wide database list, so the check works whichever database
            ' glbConn is connected to.
            strSQL = "Select *  From SysDatabases Where name='ECUS5VNACCS'"
            aDtsTemp = SQLOpenDataSet(strSQL, "ECUS5VNACCS")

            If aDtsTemp.Tables(0).Rows.Count > 0 Then
                'CSDL ECUS5VNACCS đã có
                result = True

                aDr = aDtsTemp.Tables(0).Rows(0)

                ErrorStr = "Cơ sở dữ liệu ECUS5VNACCS đã có" & vbCrLf
                ErrorStr &= "Đã được tạo vào hồi:" & FormatDateTime(aDr("crdate"), DateFormat.GeneralDate) & vbCrLf
                ErrorStr &= "Nếu thực hiện tạo lại CSDL ECUS5VNACCS thì toàn bộ dữ liệu cũ sẽ bị mất" & vbCrLf
                ErrorStr &= "-Chọn nút Tạo mới CSDL ECUS5VNACCS  để tạo mới" & vbCrLf
                ErrorStr &= "-Chọn nút Khôi phục CSDL ECUS5VNACCS  để khôi phục lại file dữ liệu đã có trong máy" & vbCrLf
                ErrorStr &= "-Chọn nút Bỏ qua để không thực hiện nữa" & vbCrLf

            Else
                'Chua co CSDL ECUS5VNACCS
                ErrorStr = "CSDL ECUS5VNACCS chưa có" & vbCrLf
                ErrorStr &= "Để tạo mới CSDL ECUS5VNACCS bạn chọn nút Tạo mới " & vbCrLf
            End If
            Return result
        Catch ex As Exception
            MsgBox("Có lỗi: " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "CheckECUSExist")
        End Try
    End Function
#End Region

#Region "Event xu ly"
    ''' <summary>
    ''' Order matters: the user confirms, the files are copied, the old database is detached, and
    ''' only then are the new files attached. Files that are replaced are first released by the detach.
    ''' </summary>
    Public Sub CreateData()
        Try
            ' Re-queried here so the prompt and the detach below act on the server's current
            ' state, not on the value cached by Form_Load.
            IsECUSExist = CheckECUSExist()
            If IsECUSExist = True Then
                Dim Answer As MsgBoxResult
                Answer = MsgBox("CSDL ECUS5VNACCS đã có bạn có chắc chắn muốn tạo lại không? ", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Thông báo")
                If Answer = vbNo Then
                    Exit Sub
                End If
            End If
            myMouseBusy(My.Forms.frmDatabase)
            'Copy file ra cac thu muc se dung-hoac ghi de len tep tin neu ton tai
            If CopyFile() = False Then
                ' CopyFile returns False on Cancel, whose Exit Function leaves the default False,
                ' and after a copy error it has already reported.
                myMouseFree(My.Forms.frmDatabase)
                Exit Sub
            End If

            ' Skipped when CopyFile detached the database itself and cleared the flag, so the
            ' detach runs at most once.
            If IsECUSExist = True Then
                'Neu da ton tai thi remove
                strSQL = "ALTER DATABASE ECUS5VNACCS SET SINGLE_USER WITH ROLLBACK IMMEDIATE EXEC sp_detach_db @dbname = 'ECUS5VNACCS',@skipchecks = 'true'"
                SQLExecuteSQL(strSQL)
            End If
            If AttachData("ECUS5VNACCS", PathDataMDF, PathDataLDF) = True Then
                ' The global PathData changes only after a successful attach, so a failed attempt
                ' leaves the old path for the next Form_Load.
                PathData = My.Forms.frmDatabase.txtPath.Text
                myMouseFree(My.Forms.frmDatabase)
                MsgBox("Đã tạo xong CSDL ECUS5VNACCS", MsgBoxStyle.Information, "Thông báo")
                My.Forms.frmDatabase.Close()
            Else
                ' AttachData has already shown its own error, so a failure produces two messages;
                ' the cursor is freed by Finally.
                MsgBox("Không tạo mới được cơ sở dữ liệu. Hãy liện lạc với tổng đài để được trợ giúp!", MsgBoxStyle.Information, "CreateData")
            End If
        Catch ex As Exception
            myMouseFree(My.Forms.frmDatabase)
            MsgBox("Có lỗi khi thực hiện tạo mới CSDL ECUS5VNACCS" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "CreateData")
        Finally
            myMouseFree(My.Forms.frmDatabase)
        End Try
    End Sub

    Private Function AttachData(ByVal DataName As String, ByVal PathMDF As String, ByVal PathLDF As String) As Boolean
        Try
            ' Each argument has single quotes doubled so it stays inside its N'...' literal; a
            ' folder such as C:\O'Data becomes C:\O''Data in the statement. The data file path is
            ' passed before the log file path.
            strSQL = "EXEC sp_attach_db N'" & Replace(DataName, "'", "''") & "' , N'" & Replace(PathMDF, "'", "''") & "', N'" & Replace(PathLDF, "'", "''") & "'"

            SQLExecuteSQL(strSQL)

            Return True
        Catch ex As Exception
            ' The inner Try keeps the result False even if showing the message itself fails.
            Try
                MsgBox("Có lỗi khi thực hiện Attach dữ liệu" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "AttackData")
            Catch ex1 As Exception
                Return False
            End Try
            Return False
        End Try
    End Function
#End Region

#Region "Form xu ly"
    Public Sub Form_Load()
        ' The box starts from the global PathData, and the file paths below are built from that
        ' text.
        My.Forms.frmDatabase.txtPath.Text = PathData

        IsECUSExist = CheckECUSExist()

        ' For a box holding D:\Data the data path is D:\Data\ followed by FileMDF; a box ending in
        ' a backslash yields a doubled one.
        PathDataMDF = My.Forms.frmDatabase.txtPath.Text & "\" & FileMDF
        PathDataLDF = My.Forms.frmDatabase.txtPath.Text & "\" & FileLDF
    End Sub

    Public Sub txtPath_Leave()
        If Trim(My.Forms.frmDatabase.txtPath.Text) = "" Then Exit Sub
        PathDataMDF = My.Forms.frmDatabase.txtPath.Text & "\" & FileMDF
        PathDataLDF = My.Forms.frmDatabase.txtPath.Text & "\" & FileLDF
    End Sub

    ''' <summary>
    ''' Returns True when the folder ends up with files to attach: on Yes the existing files are
    ''' kept as they are, on No they are replaced from the templates, and with no data file present
    ''' the templates are copied in. Cancel and errors return False.
    ''' </summary>
    Private Function CopyFile() As Boolean
        Try
            'Tao thu muc
            CreateFolder(My.Forms.frmDatabase.txtPath.Text)
            ' Only the data file is tested; a log file alone does not trigger the prompt, and the
            ' overwriting copy below replaces it.
            If System.IO.File.Exists(PathDataMDF) Then
                Dim Answer As MsgBoxResult
                Answer = MsgBox("Chú ý:" & vbCrLf & "Kiểm tra thấy thư mục:""" & My.Forms.frmDatabase.txtPath.Text & """ đã có file CSDL" & vbCrLf & "Bạn có muốn tạo mới CSDL từ file đã có trong thư mục """ & My.Forms.frmDatabase.txtPath.Text & """ không?" & Chr(13) & "Chọn [Yes] Để khôi phục CSDL" & Chr(13) & "Chọn [No] Để tạo mới CSDL " & Chr(13) & "Chọn [Cancel] Để bỏ qua thao tác", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Thông báo")

                If Answer = vbNo Then
                    ' The server holds the files of the attached database open, so it lets them go first.
                    If IsECUSExist = True Then
                        SQLExecuteSQL("ALTER DATABASE ECUS5VNACCS SET SINGLE_USER WITH ROLLBACK IMMEDIATE EXEC sp_detach_db @dbname = 'ECUS5VNACCS',@skipchecks = 'true'")
                        IsECUSExist = False
                    End If
                    If System.IO.File.Exists(PathDataMDF) Then System.IO.File.Delete(PathDataMDF)
                    If System.IO.File.Exists(PathDataLDF) Then System.IO.File.Delete(PathDataLDF)
                    System.IO.File.Copy(AppStartupPath & "\" & "Data" & "\" & FileMDF, PathDataMDF, True)
                    System.IO.File.Copy(AppStartupPath & "\" & "Data" & "\" & FileLDF, PathDataLDF, True)
                ElseIf Answer = vbCancel Then
                    Exit Function
                End If
            Else
                System.IO.File.Copy(AppStartupPath & "\" & "Data" & "\" & FileMDF, PathDataMDF, True)
                System.IO.File.Copy(AppStartupPath & "\" & "Data" & "\" & FileLDF, PathDataLDF, True)
                ' Permissions are set only in this branch; files kept or replaced after the prompt
                ' do not go through this call.
                SetAsAdmin(PathDataMDF)
                SetAsAdmin(PathDataLDF)
            End If

            Return True
        Catch ex As Exception
            ' Execution then falls to End Function, which returns the default False.
            MsgBox("Có lỗi khi thực hiện Copy File." & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "Thông báo")
        End Try
    End Function
#End Region

#Region "Ham ho tro"
    'Set as Admin
    Sub ExecuteAsAdmin(ByVal FileName As String)
        ' The runas verb makes the shell ask Windows for elevation; any failure, including a
        ' declined prompt, is swallowed by the empty Catch.
        Try 'Set Adminsitrator ---------
            Dim proc As Process = Nothing
            Dim psi As New ProcessStartInfo("cmd.exe")

            psi.Verb = "runas" 'run as admin
            psi.Arguments = ""

            psi.WindowStyle = ProcessWindowStyle.Normal
            psi.UseShellExecute = True
            proc = Process.Start(psi)

            proc.StandardInput.WriteLine(FileName) 'write Input
            proc.WaitForExit()
            proc.CloseMainWindow()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Gives the SERVICE group (every service, so the SQL Server service that attaches the files) full control,
    ''' inherited by child folders and files, then takes the Delete and DeleteSubdirectoriesAndFiles
    ''' rights back out of that rule set before it is applied.
    ''' </summary>
    Sub SetAsAdmin(ByVal FileName As String)
        Try
            Dim userAccount As IdentityReference = New SecurityIdentifier(WellKnownSidType.ServiceSid, Nothing)
            Dim dInfo As New DirectoryInfo(FileName)
            Dim dSecurity As New DirectorySecurity
            dSecurity.AddAccessRule(New FileSystemAccessRule(userAccount, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
            dSecurity.RemoveAccessRule(New FileSystemAccessRule(userAccount, FileSystemRights.DeleteSubdirectoriesAndFiles, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
            dSecurity.RemoveAccessRule(New FileSystemAccessRule(userAccount, FileSystemRights.Delete, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
            ' Errors show their message and are not rethrown, so CopyFile still returns True after
            ' a failed permission change.
            dInfo.SetAccessControl(dSecurity)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class

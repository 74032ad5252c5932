' Holds the program's SQL Server settings and shared ADO.NET objects in public module fields, with
' helpers around them. LoadAppDefault chooses the user, database and password, depending on
' whether the named instance's service exists on the server. SQLOpenConn then builds a new open
' connection into glbConn. The query helpers all run on that glbConn, so SQLOpenConn must have
' succeeded before any of them is called. Errors are handled differently: SQLOpenDataSet shows a
' message and returns Nothing, SQLExecuteSQL shows a message and rethrows, SQLExecuteSQL_2 only
' rethrows, and the mdfPath overload rethrows with a translated message.
Imports System.Data.SqlClient
Imports InstallSQLExpress
Imports System.IO
Module mdlSql

    Public InstanceName As String = "ECUSSQL2008"
    Public TextMess As String
    ''' <summary>
    ''' Shared by every helper: glbConn is replaced on each SQLOpenConn, and glbCommand is
    ''' overwritten on each query call, so no caller can keep using one across calls.
    ''' </summary>
    Public glbConn As SqlConnection
    Public glbCommand As SqlCommand
    Public glbDataAdapter As SqlDataAdapter
    Public strSQL As String

    ''' <summary>
    ''' These defaults target master on the local machine until LoadAppDefault changes them.
    ''' </summary>
    Public glbDatabaseName As String = "master"
    Public glbDatabaseUser As String = "sa"
    Public glbDatabasePassword As String = ""
    Public glbDatabaseServer As String = My.Computer.Name
    Public PathData As String = "D:\SQLDatas"
    Public FileMDF As String = "ECUS5VNACCS_data.mdf"
    Public FileLDF As String = "ECUS5VNACCS_log.ldf"
    Public isAccess As Boolean = False

    ''' <summary>
    ''' This is the process working directory when the module is first used, which need not be the
    ''' executable's folder; OpenGuide looks for its file here.
    ''' </summary>
    Public AppStartupPath As String = Environment.CurrentDirectory

    ' Open Connection
    Public Function SQLOpenConn(ByVal isUseMaster As Boolean) As Boolean
        Try
            ' Delare connection object
            glbConn = Nothing
            glbConn = New SqlConnection
            ' Set ConnectionString property
            If isUseMaster = False Then
                ' When isUseMaster is True, glbDatabaseName is ignored and master is used on the
                ' same server with the same credentials.
                glbConn.ConnectionString = "User ID=" & glbDatabaseUser & ";Password =" & glbDatabasePassword & ";database=" & glbDatabaseName & ";server=" & glbDatabaseServer
            Else
                glbConn.ConnectionString = "User ID=" & glbDatabaseUser & ";Password =" & glbDatabasePassword & ";database=master;server=" & glbDatabaseServer
            End If
            ' Open connection
            glbConn.Open()
            Return True
        Catch ex As Exception
            ' Any failure, such as an unreachable server or a rejected login, gives False with no
            ' message, and glbConn then holds a connection that is not open.
            Return False
        End Try
    End Function

    ' OpenDataSet
    Public Function SQLOpenDataSet(ByVal SQLString As String, ByVal tableName As String) As DataSet
        Dim dsTemp As New DataSet

        Try
            ' Declare Command object
            glbCommand = glbConn.CreateCommand()
            ' Declare DataAdapter object
            glbDataAdapter = New SqlDataAdapter()
            ' Specify SQL command string
            glbCommand.CommandText = SQLString
            ' Specify connection
            glbCommand.Connection = glbConn
            glbDataAdapter.SelectCommand = glbCommand
            ' The connection is already open, so Fill leaves it open. The result lands in a
            ' DataTable named tableName inside this call's own DataSet.
            glbDataAdapter.Fill(dsTemp, tableName)
            Return dsTemp
        Catch ex As Exception
            Try
                ' The inner Try keeps a failure to show the message box from escaping the handler.
                MsgBox("Có lỗi:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "SQLOpenDataSet")
            Catch ex1 As Exception
            End Try
            ' Callers must check for Nothing, since failures are not rethrown here.
            Return Nothing
        End Try
    End Function

    ' ExecuteNonQuery
    Public Sub SQLExecuteSQL(ByVal strSQL As String)
        Try
            ' Declare Command object
            glbCommand = glbConn.CreateCommand()
            ' Specify SQL command string
            glbCommand.CommandText = strSQL
            ' Execute the command
            glbCommand.ExecuteNonQuery()
        Catch ex As Exception
            Try
                MsgBox("Có lỗi:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "SQLExecuteSQL")
            Catch ex1 As Exception
            End Try
            ' After the message, the exception is rethrown, so the caller still sees the failure.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Same as SQLExecuteSQL but without the message box, for callers that report errors
    ''' themselves.
    ''' </summary>
    Public Sub SQLExecuteSQL_2(ByVal strSQL As String)
        Try
            ' Declare Command object
            glbCommand = glbConn.CreateCommand()
            ' Specify SQL command string
            glbCommand.CommandText = strSQL
            ' Execute the command
            glbCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------
    ' ExecuteNonQuery
    Public Sub SQLExecuteSQL(ByVal strSQL As String, ByVal mdfPath As String)
        Try
            ' Declare Command object
            glbCommand = glbConn.CreateCommand()
            ' Specify SQL command string
            glbCommand.CommandText = strSQL
            ' Execute the command
            glbCommand.ExecuteNonQuery()
        Catch ex As Exception
            ' Server error text is matched as English substrings. An error containing "cannot be
            ' restored over the existing" becomes a message naming mdfPath, and any unmatched
            ' error keeps its text and stack trace.
            If (ex.Message.Contains("cannot be restored over the existing")) Then
                Throw New Exception("Có lỗi: Đã tồn tại file .mdf tại đường dẫn " & mdfPath & ", bạn không thể ghi đè mà phải lưu dữ liệu SQL ở một thư mục khác.")
            ElseIf (ex.Message.Contains("Access is denied")) Then
                Throw New Exception("Có lỗi: Bạn không có đầy đủ quyền tạo CSDL. Vui lòng copy thư mục cài đặt ECUS sang ổ khác (Tốt nhất là ổ D:) và tiến hành tạo lại CSDL.")
            Else
                Throw New Exception("Có lỗi:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            End If
        End Try
    End Sub

    ' StandardlizeString
    Public Function SQLStdString(ByVal sqlValue As String) As String
        Try
            ' Doubles single quotes for embedding in a quoted SQL literal, so it's becomes it''s.
            ' A Nothing input throws, which is caught, and String.Empty is returned.
            Return sqlValue.Replace("'", "''")
        Catch ex As Exception
            Try
                MsgBox("Có lỗi:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Information, "SQLStdString")
            Catch ex1 As Exception
            End Try
            Return String.Empty
        End Try
    End Function

    'Kiem tra tep du lieu
    Public Function CheckFile(ByVal FileName As String) As Boolean
        If File.Exists(FileName) Then
            Return True
        End If
        Return False
    End Function
    'Kiem tra thu muc du lieu
    Public Sub CreateFolder(ByVal PathData As String)
        ' The parameter shadows the module's PathData field, so the caller's path is used.
        Dim dirInfo As New DirectoryInfo(PathData)

        If dirInfo.Exists = False Then
            ' Missing parent folders are created as well; an existing folder is left alone.
            dirInfo.Create() ' Create directory and subdirectories.
        End If

    End Sub

    Public Sub LoadAppDefault()
        ' If the instance service is found, the settings point at ECUS5VNACCS as sa, with the
        ' password from My.Settings. Otherwise they revert to master on the local computer.
        If clsSQL.CheckServiceExist(InstanceName, glbDatabaseServer) = True Then
            glbDatabaseUser = "sa"
            glbDatabaseName = "ECUS5VNACCS"
            glbDatabasePassword = My.Settings.SaPassword
        Else
            glbDatabaseUser = "sa"
            glbDatabaseName = "master"
            glbDatabaseServer = My.Computer.Name
            glbDatabasePassword = ""
        End If

    End Sub

    ''' <summary>
    ''' Opens the installation guide with whatever program is associated with .doc files, only if the
    ''' file exists; otherwise the missing path is shown to the user.
    ''' </summary>
    Public Sub OpenGuide()
        If Not FileIO.FileSystem.FileExists(AppStartupPath & "\HuongDanCaiDat.doc") Then
            MsgBox("Không tồn tại file hướng dẫn tại đường dẫn: " & AppStartupPath & "\HuongDanCaiDat.doc")
        Else
            System.Diagnostics.Process.Start(AppStartupPath & "\HuongDanCaiDat.doc")
        End If
    End Sub

    ' Set forms to default cursor
    Public Sub myMouseFree(ByVal frmForm As Form)
        frmForm.Cursor = Cursors.Default
    End Sub

    ' Set forms to busy cursor
    Public Sub myMouseBusy(ByRef frmForm As Form)
        ' Only this form's cursor changes, and it stays a wait cursor until myMouseFree resets it.
        frmForm.Cursor = Cursors.WaitCursor
    End Sub


End Module

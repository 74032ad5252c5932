' Moves the connection settings typed on frmLogin into the global server, database, user and
' password values, opens the shared connection, and on success opens frmDatabase without blocking.
' frmObj must be set by the caller before either method runs. LoadNgamDinh fills the boxes from
' the same globals, locking them when the form's isCaiDat is True, so a following login writes
' back the same values.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class ClsLogin
    Public frmObj As frmLogin

    Public Sub DangNhap()
        Try

            myMouseBusy(frmObj)
            ' An open connection is closed first so it is reopened only after the settings below
            ' are stored.
            If glbConn IsNot Nothing AndAlso glbConn.State() = ConnectionState.Open Then glbConn.Close()

            If Trim(frmObj.txtServer.Text) = "" Then
                myMouseFree(frmObj)
                MsgBox("Bạn phải nhập tên Server.", MsgBoxStyle.Information, "Thông báo")
                frmObj.txtServer.Focus()
                Exit Sub
            End If

            frmObj.prgProcess.Visible = True
            ' Five steps of 20 take the bar from 0 to 100 while the four globals are stored.
            frmObj.prgProcess.Value = 0

            'Set connect
            frmObj.prgProcess.Value = frmObj.prgProcess.Value + 20
            glbDatabaseName = frmObj.txtDatabase.Text

            frmObj.prgProcess.Value = frmObj.prgProcess.Value + 20
            glbDatabasePassword = frmObj.txtPass.Text

            frmObj.prgProcess.Value = frmObj.prgProcess.Value + 20
            glbDatabaseServer = frmObj.txtServer.Text

            frmObj.prgProcess.Value = frmObj.prgProcess.Value + 20
            glbDatabaseUser = frmObj.txtUserName.Text

            frmObj.prgProcess.Value = frmObj.prgProcess.Value + 20

            Dim mConnect As Boolean
            mConnect = SQLOpenConn(False)

            If mConnect = True Then
                myMouseFree(frmObj)
                ' Show is modeless, so this method returns at once and the login form stays open.
                My.Forms.frmDatabase.Show()
            Else
                myMouseFree(frmObj)
                ' Retry resets the bar and focuses the user name for another attempt; Cancel
                ' closes the login form.
                If MsgBoxResult.Retry = MsgBox("Không kết nối được với CSDL" & vbCrLf & "Kiểm tra lại xem đã cài đặt CSDL SQL Server chưa", MsgBoxStyle.RetryCancel, "Thông báo") Then
                    frmObj.txtUserName.Focus()
                    frmObj.prgProcess.Value = 0
                    frmObj.prgProcess.Visible = False
                Else
                    frmObj.Close()
                End If
            End If
        Catch bug As Exception
            myMouseFree(frmObj)
            MsgBox("Có lỗi:" & vbCrLf & bug.Message & vbCrLf & bug.StackTrace, MsgBoxStyle.Information, "Đăng nhập")
        End Try
    End Sub

    Public Sub LoadNgamDinh()
        If frmObj.isCaiDat = True Then
            frmObj.txtUserName.ReadOnly = True
            frmObj.txtPass.ReadOnly = True
            frmObj.txtDatabase.ReadOnly = True
            frmObj.txtServer.ReadOnly = True
        End If
        frmObj.txtUserName.Text = glbDatabaseUser
        frmObj.txtPass.Text = glbDatabasePassword
        frmObj.txtDatabase.Text = glbDatabaseName
        frmObj.txtServer.Text = glbDatabaseServer
    End Sub

End Class

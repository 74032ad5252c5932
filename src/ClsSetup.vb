' Starts the setup steps from frmSetup: a SQL install form, a database step chosen by whether a
' connection can be opened, and an external installer in the application's Data folder.
Imports System.Drawing.Text.PrivateFontCollection
Public Class ClsSetup
    Private privateFontCollection As New Drawing.Text.PrivateFontCollection
    Private thisFont As FontFamily
    Public Sub Run_MSDE()
        frmInstallSQL.Show()
    End Sub

    Public Sub Run_Data()
        Try
            myMouseBusy(frmSetup)
            ' When the connection fails, the login form is shown modally; otherwise the database
            ' form opens directly.
            If SQLOpenConn(True) = False Then
                myMouseFree(frmSetup)
                frmLogin_2.ShowDialog(frmSetup)

            Else
                myMouseFree(frmSetup)
                frmDatabase.ShowDialog(frmSetup)
            End If
        Catch ex As Exception
            myMouseFree(frmSetup)
            MsgBox(ex.ToString, MsgBoxStyle.Information, "RunData")
        End Try
    End Sub

    Public Sub Run_ECUS5VNACCS()
        ' The existence check shows a message instead of letting Process.Start throw for a missing
        ' file.
        If IO.File.Exists(AppStartupPath & "\Data\Setup.exe") = False Then
            MsgBox("Không tìm thấy bộ cài ECUS5VNACCS", MsgBoxStyle.Information, "Thông báo")
            Exit Sub
        End If
        Process.Start(AppStartupPath & "\Data\Setup.exe")
    End Sub
End Class

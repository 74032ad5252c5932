Option Explicit On
Imports System.Xml
Public Class frmLogin
    Dim objForm As New ClsLogin
    Public isCaiDat As Boolean = False
    ''' <summary>
    ''' KeyPreview is on, so F1 reaches this handler even while a text box has focus.
    ''' </summary>
    Private Sub frmLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenGuide()
        End If
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.prgProcess.Visible = False
        objForm.frmObj = Me
        objForm.LoadNgamDinh()
    End Sub

    Private Sub PictureBox2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        Me.PictureBox2.Image = My.Resources.Nut_Dong2
    End Sub

    Private Sub PictureBox2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        Me.PictureBox2.Image = My.Resources.Nut_Dong1
    End Sub

    Private Sub PictureBox4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseEnter
        Me.PictureBox4.Image = My.Resources.Xuat_file_Config_2
    End Sub

    Private Sub PictureBox4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseLeave
        Me.PictureBox4.Image = My.Resources.Xuat_file_Config
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the login shown on this form into ECUS5VNACCS.CONFIG, creating the file first if it
    ''' is not there.
    ''' </summary>
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Try
            Dim objCommon As New ClsCommon
            objCommon.createFileConfigIfNotExists()
            Dim oXml As New XmlDocument
            oXml.Load(AppStartupPath & "\ECUS5VNACCS.CONFIG")
            objCommon.writeToFileConfig(oXml, "Root/Login/DBServerName", Me.txtServer.Text)
            objCommon.writeToFileConfig(oXml, "Root/Login/DataBaseName", Me.txtDatabase.Text)
            objCommon.writeToFileConfig(oXml, "Root/Login/gsUserName", Me.txtUserName.Text)
            objCommon.writeToFileConfig(oXml, "Root/Login/txtDatabasePassword", Me.txtPass.Text)
            MsgBox("Đã xuất file cấu hình " & AppStartupPath & "\ECUS5VNACCS.CONFIG", MsgBoxStyle.Information, "Thông báo")
        Catch ex As Exception
            MsgBox("Không xuất được file cấu hình " & AppStartupPath & "\ECUS5VNACCS.CONFIG" & vbCrLf & ex.Message, MsgBoxStyle.Information, "Thông báo")
        End Try
    End Sub

    Private Sub frmLogin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmSetup.Show()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        objForm.DangNhap()
    End Sub
    Private Sub PictureBox3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseEnter
        Me.PictureBox3.Image = My.Resources.Nut_DangNhap2
    End Sub

    Private Sub PictureBox3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseLeave
        Me.PictureBox3.Image = My.Resources.Nut_DangNhap1
    End Sub
End Class

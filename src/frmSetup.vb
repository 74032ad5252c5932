' Main setup launcher window whose picture boxes act as buttons: each swaps between two images on
' mouse enter and leave, and each click hands off to a shared ClsSetup instance, a guide, an SQL
' install check or closing. Clicking the SQL button checks whether the database service already
' exists and either shows a notice dialog or hides this form and opens the installer form. Closing
' this form ends the whole application.
Imports System.Data.SqlClient
Imports System.IO
Imports InstallSQLExpress
Public Class frmSetup

    ''' <summary>
    ''' One ClsSetup instance is created with the form and reused by every click handler that runs a
    ''' setup step.
    ''' </summary>
    Private objForm As New ClsSetup

    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Fix lỗi Cross-thread operation not valid
        CheckForIllegalCrossThreadCalls = False

        ' The fixed size (599 by 382) is applied before the defaults are loaded.
        Me.Height = 382
        Me.Width = 599
        Call LoadAppDefault()
    End Sub

    Private Sub cmbMSDE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        objForm.Run_MSDE()
    End Sub

    Private Sub cmbDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        objForm.Run_Data()
    End Sub

    Private Sub cmbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

    Private Sub cmbECus_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        objForm.Run_ECUS5VNACCS()
    End Sub


    Private Sub cmbHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Process.Start opens the document with whatever program is associated with its file type;
        ' the path is the startup folder joined with a backslash.
        System.Diagnostics.Process.Start(AppStartupPath & "\HuongDanCaiDat.doc")
    End Sub

    Private Sub lblWebObveDex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblWebObveDex.Click
        ' Shell starts explorer with the address as its argument, in a normal focused window.
        Shell("explorer http://www.vendor.example/", AppWinStyle.NormalFocus)
    End Sub

    Private Sub lblWebObveDex_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblWebObveDex.MouseMove
    End Sub

    ''' <summary>
    ''' Each picture box has an Enter and Leave pair: Enter shows the highlighted image and Leave
    ''' restores the normal one.
    ''' </summary>
    Private Sub PictureBox1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        PictureBox1.Image = My.Resources._3nutmoi1_21
    End Sub
    Private Sub PictureBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        PictureBox1.Image = My.Resources._3nutmoi1_11
    End Sub
    Private Sub PictureBox2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        PictureBox2.Image = My.Resources._3nutmoi2_2
    End Sub
    Private Sub PictureBox2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        PictureBox2.Image = My.Resources._3nutmoi2_1
    End Sub

    Private Sub PictureBox3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseEnter
        PictureBox3.Image = My.Resources._3nutmoi3_2
    End Sub

    Private Sub PictureBox3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseLeave
        PictureBox3.Image = My.Resources._3nutmoi3_1
    End Sub

    Private Sub PictureBox5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox5.MouseLeave
        Me.PictureBox5.Image = My.Resources.Nut_Dong1
    End Sub

    Private Sub PictureBox5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox5.MouseEnter
        Me.PictureBox5.Image = My.Resources.Nut_Dong2
    End Sub

    Private Sub PictureBox4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseLeave
        Me.PictureBox4.Image = My.Resources.Nut_HuongdanCaiDat1
    End Sub

    Private Sub PictureBox4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseEnter
        Me.PictureBox4.Image = My.Resources.Nut_HuongdanCaiDat2
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        objForm.Run_Data()
    End Sub
    
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' If the service is found, the notice is shown modally and this form stays open. Otherwise
        ' this form is only hidden, not closed, so FormClosed and Application.Exit do not run
        ' while the installer form is shown.
        If clsSQL.CheckServiceExist(InstanceName, glbDatabaseServer) Then
            frmThongBao.ShowDialog(Me)
        Else
            Call Me.Hide()
            frmInstallSQL.Show()
        End If
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        objForm.Run_ECUS5VNACCS()
    End Sub
    Private Sub PictureBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        OpenGuide()
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        ' Close raises FormClosed, which exits the application.
        Me.Close()
    End Sub
    Private Sub frmSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Application.Exit ends the application's message loop, so any other open or hidden forms
        ' are shut down with this one.
        Application.Exit()
    End Sub

    Private Sub ptbConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmLogin.ShowDialog(Me)
    End Sub
    ' Hỗ trợ phím tắt F1
    Private Sub frmSetup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 opens the same guide as the PictureBox4 button.
        If e.KeyCode = Keys.F1 Then
            OpenGuide()
        End If
    End Sub
End Class

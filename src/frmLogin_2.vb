' Login form that hands itself to a ClsLogin_2 object, which loads defaults and performs the
' sign-in through DangNhap. Picture boxes act as buttons and swap their images on mouse enter and
' leave. Closing the form by any route brings frmSetup back up.
Option Explicit On
Public Class frmLogin_2
    ''' <summary>
    ''' A single ClsLogin_2 instance lasts as long as the form, so whatever Load sets on it is still
    ''' present when DangNhap runs later.
    ''' </summary>
    Dim objForm As New ClsLogin_2
    Public isCaiDat As Boolean = False
    Private Sub cmbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub cmbLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        objForm.DangNhap()
    End Sub
    Private Sub frmLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 opens the guide from this form.
            OpenGuide()
        End If
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.prgProcess.Visible = False
        ' The form is handed to the helper before any helper method is called here.
        objForm.frmObj = Me
        objForm.LoadNgamDinh()
        ' Assigned after LoadNgamDinh, so the database box shows master whatever that call filled
        ' in.
        Me.txtDatabase.Text = "master"
    End Sub

    Private Sub PictureBox2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        Me.PictureBox2.Image = My.Resources.Nut_Dong2
    End Sub

    Private Sub PictureBox2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        Me.PictureBox2.Image = My.Resources.Nut_Dong1
    End Sub

    Private Sub PictureBox4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseEnter
        Me.PictureBox4.Image = My.Resources.Nut_ResetSA2
    End Sub

    Private Sub PictureBox4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseLeave
        Me.PictureBox4.Image = My.Resources.Nut_ResetSA1
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.Close()
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
    End Sub

    Private Sub frmLogin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed fires on every close path, including the PictureBox2 button, so each one
        ' leads back to frmSetup.
        frmSetup.Show()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        ' Same sign-in call as cmbLogin_Click.
        objForm.DangNhap()
    End Sub
    Private Sub PictureBox3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseEnter
        Me.PictureBox3.Image = My.Resources.Nut_DangNhap2
    End Sub

    Private Sub PictureBox3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseLeave
        Me.PictureBox3.Image = My.Resources.Nut_DangNhap1
    End Sub
End Class

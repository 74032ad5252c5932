''' <summary>
''' Message form whose buttons either close it or hide it, open the login form as a modal dialog
''' owned by this form, and then close it once that dialog returns.
''' </summary>
Public Class frmThongBao
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnXemCauHinh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXemCauHinh.Click
        ' Hiding first keeps this form off screen while login is open; Close runs only after
        ' ShowDialog returns, so this form stays alive as the dialog's owner.
        Me.Hide()
        frmLogin.ShowDialog(Me)
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub frmThongBao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class

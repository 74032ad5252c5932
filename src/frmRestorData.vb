''' <summary>
''' Lets the user restore data either from a backup file or by attaching data and log files, while
''' the ClsRestorData instance does the actual work. Every event handler forwards to that one
''' object. The radio buttons switch the mode through rdbBackupCheck and rdbAttachCheck. The
''' picture-box buttons fill the three path boxes through file dialogs and swap their images on
''' hover. Both the OK button and the PictureBox4 button check that the folder box is not blank,
''' then run CreateData or RestoreFromFileBackup, depending on which radio button is checked.
''' </summary>
Public Class frmRestorData
    ''' <summary>
    ''' One instance is created with the form and shared by every handler, so any state it keeps
    ''' lasts for as long as the form is open.
    ''' </summary>
    Dim objForm As New ClsRestorData

    Private Sub cmbBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBackup.Click
        objForm.SelectFileBackup()
    End Sub

    Private Sub frmRestorData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call objForm.Form_Load()
        ' This runs after Form_Load, so this default wins over anything Form_Load writes into the
        ' same box, for example the startup folder plus "\ECUS5VNACCS.bak".
        Me.txtFileBackup.Text = Application.StartupPath & "\ECUS5VNACCS.bak"
    End Sub

    Private Sub rdbBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbBackup.CheckedChanged
        objForm.rdbBackupCheck()
    End Sub

    Private Sub rdbAttach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAttach.CheckedChanged
        objForm.rdbAttachCheck()
    End Sub

    Private Sub cmbAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAttach.Click
        objForm.SelectFileAttach()
    End Sub

    Private Sub cmbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExit.Click
        Me.Close()
    End Sub

    Private Sub cmbOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOk.Click
        ' Trim makes a value of only spaces count as empty. Only the folder box is checked here,
        ' not the backup, data or log file boxes.
        If Trim(txtPathData.Text) = "" Then
            MsgBox("Thư mục sao lưu không được để trống", MsgBoxStyle.Information, "Thông báo")
            Exit Sub
        End If

        ' With rdbAttach checked, CreateData runs; otherwise, including when rdbBackup is checked,
        ' the backup-file restore runs.
        If rdbAttach.Checked = True Then
            Call objForm.CreateData()
        Else
            Call objForm.RestoreFromFileBackup()
        End If
    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        ' Each picture box swaps between two images: suffix 2 while the mouse is over it and
        ' suffix 1 when it leaves.
        PictureBox1.Image = My.Resources.Nut_ChonFile2
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        PictureBox1.Image = My.Resources.Nut_ChonFile1
    End Sub

    Private Sub PictureBox2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        PictureBox2.Image = My.Resources.Nut_ChonFile2
    End Sub

    Private Sub PictureBox2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        PictureBox2.Image = My.Resources.Nut_ChonFile1
    End Sub

    Private Sub PictureBox3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseEnter
        PictureBox3.Image = My.Resources.Nut_ChonFile2
    End Sub

    Private Sub PictureBox3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseLeave
        PictureBox3.Image = My.Resources.Nut_ChonFile1
    End Sub

    Private Sub PictureBox4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseEnter
        PictureBox4.Image = My.Resources.Nut_ThucHien2
    End Sub

    Private Sub PictureBox4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseLeave
        PictureBox4.Image = My.Resources.Nut_ThucHien1
    End Sub

    Private Sub PictureBox5_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.MouseEnter
        PictureBox5.Image = My.Resources.Nut_Boqua2
    End Sub

    Private Sub PictureBox5_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.MouseLeave
        PictureBox5.Image = My.Resources.Nut_Boqua1
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim dlg As New OpenFileDialog
        ' If the dialog is cancelled, the text box keeps its previous path.
        If DialogResult.OK = dlg.ShowDialog(Me) Then
            txtFileBackup.Text = dlg.FileName
        End If
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim dlg As New OpenFileDialog
        If DialogResult.OK = dlg.ShowDialog(Me) Then
            txtFileData.Text = dlg.FileName
        End If
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Dim dlg As New OpenFileDialog
        If DialogResult.OK = dlg.ShowDialog(Me) Then
            txtFileLog.Text = dlg.FileName
        End If
    End Sub

    ''' <summary>
    ''' Does the same as cmbExit, closing the form.
    ''' </summary>
    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        Me.Close()
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        ' This repeats the cmbOk handler step for step, so any change to the check or the mode
        ' choice must be made in both places.
        If Trim(txtPathData.Text) = "" Then
            MsgBox("Thư mục sao lưu không được để trống", MsgBoxStyle.Information, "Thông báo")
            Exit Sub
        End If

        If rdbAttach.Checked = True Then
            Call objForm.CreateData()
        Else
            Call objForm.RestoreFromFileBackup()
        End If
    End Sub

    Private Sub frmRestorData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 reaches this handler only when the form itself gets the key events, for example with
        ' KeyPreview enabled.
        If e.KeyCode = Keys.F1 Then
            OpenGuide()
        End If
    End Sub
End Class

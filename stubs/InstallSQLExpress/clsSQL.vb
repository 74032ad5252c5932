Namespace InstallSQLExpress
    Public Class clsSQL
        Public Shared Function CheckServiceExist(ByVal instanceName As String, ByVal serverName As String) As Boolean
            Return False
        End Function
        Public Shared Function Install(ByVal instanceName As String, ByRef serverAddr As String, ByRef ketQua As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal statusLabel As System.Windows.Forms.Label) As Boolean
            Return False
        End Function
    End Class
End Namespace

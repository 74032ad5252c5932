' Stand-in for the InstallSQLExpress library (not the real one): it asks the SQL Server stand-in
' (stubs/SqlServer) through SQL Server Browser's UDP query, and "installs" a named instance by
' adding it to that stand-in's state folder (setting SQLSERVER_STATE) instead of running the SQL
' Server Express setup.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Namespace InstallSQLExpress
    Public Class clsSQL
        ''' <summary>
        ''' The sa password that the setup's configuration gives a new instance.
        ''' </summary>
        Private Const SetupSaPassword As String = "<sa-password>"

        ''' <summary>
        ''' True when SQL Server Browser on the machine of serverName (HOST or HOST\INSTANCE) knows the
        ''' instance.
        ''' </summary>
        Public Shared Function CheckServiceExist(ByVal instanceName As String, ByVal serverName As String) As Boolean
            Dim host As String = serverName.Split("\"c)(0)
            Try
                Using udp As New UdpClient()
                    udp.Client.ReceiveTimeout = 1000
                    Dim request As Byte() = Encoding.ASCII.GetBytes(Chr(4) & instanceName & Chr(0))
                    udp.Send(request, request.Length, host, 1434)
                    Dim remote As New IPEndPoint(IPAddress.Any, 0)
                    Dim response As Byte() = udp.Receive(remote)
                    Return response.Length > 3 AndAlso response(0) = 5
                End Using
            Catch ex As SocketException
                Return False
            End Try
        End Function

        Public Shared Function Install(ByVal instanceName As String, ByRef serverAddr As String, ByRef ketQua As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal statusLabel As System.Windows.Forms.Label) As Boolean
            Dim state As String = Environment.GetEnvironmentVariable("SQLSERVER_STATE")
            If String.IsNullOrEmpty(state) OrElse Not Directory.Exists(state) OrElse Not ServerRunning() Then
                ketQua = "Không cài được SQL Server: không tìm thấy SQL Server trên máy này."
                Return False
            End If
            If CheckServiceExist(instanceName, Dns.GetHostName()) Then
                ketQua = "Không cài được SQL Server: đã tồn tại Instance " & instanceName & "."
                Return False
            End If
            Dim steps As String() = {"Đang giải nén bộ cài SQL Server...", "Đang kiểm tra cấu hình máy...", "Đang cài đặt Instance " & instanceName & "...", "Đang cấu hình dịch vụ SQL Server..."}
            For i As Integer = 0 To steps.Length - 1
                statusLabel.Text = steps(i)
                worker.ReportProgress(i * 100 \ steps.Length)
                Threading.Thread.Sleep(300)
            Next
            Dim folder As String = Path.Combine(state, instanceName.ToUpperInvariant())
            Directory.CreateDirectory(folder)
            File.WriteAllText(Path.Combine(folder, "password"), SetupSaPassword)
            worker.ReportProgress(100)
            statusLabel.Text = "Đã cài đặt xong SQL Server."
            serverAddr = Dns.GetHostName() & "\" & instanceName
            Return True
        End Function

        Private Shared Function ServerRunning() As Boolean
            Try
                Using client As New TcpClient()
                    client.Connect(Dns.GetHostName(), 1433)
                    Return True
                End Using
            Catch ex As SocketException
                Return False
            End Try
        End Function
    End Class
End Namespace

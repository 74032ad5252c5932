Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs Setup from its own entry point (My.MyApplication) on a UI thread of its own, in a new start
''' folder, and works its windows as a user would: clicks, typed text and answers to message boxes.
''' </summary>
Public Class Driver
    Implements IDisposable

    Public ReadOnly Folder As String
    Private ReadOnly uiThread As Thread
    Private Shared sqlServer As Process

    Public Sub New()
        StartSqlStandIn()
        Folder = Path.Combine(Path.GetTempPath(), "setup-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Setup.mdlSql.AppStartupPath = Folder
        Dim entry As MethodInfo = GetType(Setup.frmSetup).Assembly.EntryPoint
        uiThread = New Thread(Sub() entry.Invoke(Nothing, New Object() {New String() {}}))
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        WaitForm("frmSetup")
    End Sub

    Public Shared ReadOnly Property StateFolder As String
        Get
            Return Environment.GetEnvironmentVariable("SQLSERVER_STATE")
        End Get
    End Property
    ''' <summary>
    ''' Starts stubs/SqlServer once for the whole run, with a new state folder and an empty sa
    ''' password for the default instance.
    ''' </summary>
    Public Shared Sub StartSqlStandIn()
        If sqlServer IsNot Nothing Then Return
        Dim state As String = Path.Combine(Path.GetTempPath(), "sqlstate-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(state)
        Environment.SetEnvironmentVariable("SQLSERVER_STATE", state)
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(GetType(Driver).Assembly.Location), "SqlServer.exe") & """")
        info.UseShellExecute = False
        info.EnvironmentVariables("SQLSERVER_STATE") = state
        info.EnvironmentVariables("SQLSERVER_SA_PASSWORD") = ""
        sqlServer = Process.Start(info)
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf EndRun
        WaitFor(Function()
                    Try
                        Using client As New TcpClient(Net.Dns.GetHostName(), 1433)
                            Return True
                        End Using
                    Catch ex As SocketException
                        Return False
                    End Try
                End Function)
    End Sub

    Public Shared Sub AddInstance(ByVal name As String, ByVal password As String)
        StartSqlStandIn()
        Directory.CreateDirectory(Path.Combine(StateFolder, name))
        File.WriteAllText(Path.Combine(StateFolder, name, "password"), password)
    End Sub

    Public Shared Sub RemoveInstance(ByVal name As String)
        If Directory.Exists(Path.Combine(StateFolder, name)) Then Directory.Delete(Path.Combine(StateFolder, name), True)
    End Sub

    <DllImport("libc", EntryPoint:="_exit")>
    Private Shared Sub ExitNow(ByVal status As Integer)
    End Sub

    ''' <summary>
    ''' Stops the stand-in and ends the run at once with the runner's exit code: Mono's finalizers of
    ''' Windows Forms controls fail at shutdown and would keep the process from ending.
    ''' </summary>
    Private Shared Sub EndRun(ByVal sender As Object, ByVal e As EventArgs)
        sqlServer.Kill()
        Console.Out.Flush()
        ExitNow(Environment.ExitCode)
    End Sub

    Public Shared Function WaitFor(Of T)(ByVal probe As Func(Of T), Optional ByVal seconds As Integer = 20) As T
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            Dim value As T = probe()
            If value IsNot Nothing AndAlso Not value.Equals(False) Then Return value
            If DateTime.Now > until Then Throw New TimeoutException("Nothing came within " & seconds & " s.")
            Thread.Sleep(100)
        Loop
    End Function

    Private Shared Function OpenForm(ByVal match As Func(Of Form, Boolean)) As Form
        Try
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If f.Visible AndAlso match(f) Then Return f
            Next
        Catch ex As InvalidOperationException
        End Try
        Return Nothing
    End Function

    Public Function WaitForm(ByVal name As String) As Form
        Return WaitFor(Function() OpenForm(Function(f) f.Name = name))
    End Function

    Public Function IsOpen(ByVal name As String) As Boolean
        Return OpenForm(Function(f) f.Name = name) IsNot Nothing
    End Function

    ''' <summary>
    ''' Clicks a control without waiting, since a click may open a modal window.
    ''' </summary>
    Public Sub Click(ByVal control As Control)
        Dim onClick As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        control.BeginInvoke(New Action(Sub() onClick.Invoke(control, New Object() {EventArgs.Empty})))
    End Sub

    Public Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Invoke(New Action(Sub() box.Text = text))
    End Sub

    ''' <summary>
    ''' Waits for the next message box, answers it and returns its text.
    ''' </summary>
    Public Function Answer(ByVal result As DialogResult) As String
        Dim box As Form = WaitFor(Function() OpenForm(Function(f) f.GetType().Name = "MessageBoxForm"))
        Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        box.Invoke(New Action(Sub() box.DialogResult = result))
        WaitFor(Function() Not box.Visible)
        Return text
    End Function

    Public Function Ended() As Boolean
        Return uiThread.Join(TimeSpan.FromSeconds(10))
    End Function

    ''' <summary>
    ''' An executable script in place of a file that the program starts (the guide, the application's
    ''' installer): when run, it writes the path it was started by into a file beside it.
    ''' </summary>
    Public Shared Function Recorder(ByVal file As String) As String
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & "echo ""$0"" > """ & file & ".log""" & vbLf)
        Process.Start("chmod", "+x """ & file & """").WaitForExit()
        Return file & ".log"
    End Function

    ''' <summary>
    ''' Closes the program's windows from the innermost out, until its UI thread ends.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For attempt As Integer = 1 To 40
            If uiThread.Join(500) Then Exit For
            Dim top As Form = Nothing
            Try
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If f.Visible Then top = f
                Next
            Catch ex As InvalidOperationException
            End Try
            If top IsNot Nothing Then top.BeginInvoke(New Action(Sub() top.Close()))
        Next
        If Setup.mdlSql.glbConn IsNot Nothing Then Setup.mdlSql.glbConn.Close()
    End Sub
End Class

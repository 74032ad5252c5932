Imports System.IO
Imports System.IO.Compression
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
    Private ReadOnly main As Form
    Private Shared ReadOnly seen As New HashSet(Of Form)
    Private Shared sqlServer As Process

    Public Sub New()
        StartSqlStandIn()
        WaitFor(Function() OpenForm(Function(f) True) Is Nothing)
        seen.Clear()
        Folder = Path.Combine(Path.GetTempPath(), "setup-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Setup.mdlSql.AppStartupPath = Folder
        Dim entry As MethodInfo = GetType(Setup.frmSetup).Assembly.EntryPoint
        uiThread = New Thread(Sub() entry.Invoke(Nothing, New Object() {New String() {}}))
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        main = WaitForm("frmSetup")
        ' Run only once the message loop runs, that is after frmSetup_Load.
        Dim loaded As New ManualResetEvent(False)
        main.BeginInvoke(New Action(Sub() loaded.Set()))
        loaded.WaitOne(TimeSpan.FromSeconds(20))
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

    ''' <summary>
    ''' The databases that the stand-in has attached on an instance: name, crdate, data file, log file.
    ''' </summary>
    Public Shared Function Databases(ByVal instance As String) As String()()
        Dim file As String = Path.Combine(StateFolder, instance, "databases")
        If Not IO.File.Exists(file) Then Return New String()() {}
        Return IO.File.ReadAllLines(file).Where(Function(l) l <> "").Select(Function(l) l.Split("|"c)).ToArray()
    End Function

    ''' <summary>
    ''' Writes a backup file in the stand-in's format: per backup set, a file for each logical name.
    ''' </summary>
    Public Shared Sub WriteBackup(ByVal file As String, ByVal backupSet As Integer, ByVal data As String, ByVal log As String)
        Using archive As ZipArchive = ZipFile.Open(file, ZipArchiveMode.Update)
            For Each entry As String() In {New String() {"ECUS5VNACCS_Data", data}, New String() {"ECUS5VNACCS_Log", log}}
                Using writer As New StreamWriter(archive.CreateEntry(backupSet & "/" & entry(0)).Open())
                    writer.Write(entry(1))
                End Using
            Next
        End Using
    End Sub

    Public Shared Sub RemoveInstance(ByVal name As String)
        StartSqlStandIn()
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
        sqlServer?.Kill()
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

    Private Shared Function OpenForms() As List(Of Form)
        Do
            Try
                Dim forms As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
                SyncLock seen
                    seen.UnionWith(forms)
                End SyncLock
                Return forms
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Function

    Private Shared Function OpenForm(ByVal match As Func(Of Form, Boolean)) As Form
        Return OpenForms().FirstOrDefault(Function(f) f.Visible AndAlso match(f))
    End Function

    Public Function FindForm(ByVal name As String) As Form
        Return OpenForm(Function(f) f.Name = name)
    End Function

    Public Function WaitForm(ByVal name As String) As Form
        Return WaitFor(Function() FindForm(name))
    End Function

    Public Function IsOpen(ByVal name As String) As Boolean
        Return FindForm(name) IsNot Nothing
    End Function

    ''' <summary>
    ''' Clicks a control without waiting, since a click may open a modal window.
    ''' </summary>
    Public Sub Click(ByVal control As Control)
        Dim onClick As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        control.BeginInvoke(New Action(Sub() onClick.Invoke(control, New Object() {EventArgs.Empty})))
    End Sub

    ''' <summary>
    ''' Presses a key on a form (whose KeyPreview passes it on) without waiting.
    ''' </summary>
    Public Sub Press(ByVal form As Form, ByVal key As Keys)
        Dim onKeyDown As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        form.BeginInvoke(New Action(Sub() onKeyDown.Invoke(form, New Object() {New KeyEventArgs(key)})))
    End Sub

    ''' <summary>
    ''' Runs a call on the program's UI thread without waiting, since it may open a modal window.
    ''' </summary>
    Public Sub Run(ByVal control As Control, ByVal action As Action)
        control.BeginInvoke(action)
    End Sub

    ''' <summary>
    ''' Runs a call on the program's UI thread and waits for it (Mono's Invoke may run it on the
    ''' caller's thread instead).
    ''' </summary>
    Public Shared Sub OnUi(ByVal control As Control, ByVal action As Action)
        control.EndInvoke(control.BeginInvoke(action))
    End Sub

    Public Sub Type(ByVal box As TextBox, ByVal text As String)
        OnUi(box, Sub() box.Text = text)
    End Sub

    ''' <summary>
    ''' Waits for the next message box, answers it and returns its text.
    ''' </summary>
    Public Function Answer(ByVal result As DialogResult) As String
        Dim box As Form = WaitFor(Function() OpenForm(Function(f) f.GetType().Name = "MessageBoxForm"))
        Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        Close(box, Sub() box.DialogResult = result)
        Return text
    End Function

    ''' <summary>
    ''' Waits for Mono's file dialog, types the file name into it and presses its Open button.
    ''' </summary>
    Public Sub PickFile(ByVal file As String)
        Dim dialog As Form = WaitFor(Function() OpenForm(Function(f) f.GetType().Name = "DialogForm"))
        Dim controls As List(Of Control) = AllControls(dialog)
        Dim name As ComboBox = controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
        Dim open As Button = controls.OfType(Of Button)().First(Function(b) b.Text.Contains("Open"))
        Close(dialog, Sub()
                          name.Text = file
                          open.PerformClick()
                      End Sub)
    End Sub

    ''' <summary>
    ''' Answers a modal window until it closes: an answer given while Mono is still showing it, before
    ''' its modal loop starts, is lost.
    ''' </summary>
    Private Shared Sub Close(ByVal dialog As Form, ByVal answer As Action)
        For attempt As Integer = 1 To 20
            OnUi(dialog, answer)
            Dim until As DateTime = DateTime.Now.AddSeconds(1)
            While dialog.Visible AndAlso DateTime.Now < until
                Thread.Sleep(50)
            End While
            If Not dialog.Visible Then Return
        Next
        Throw New TimeoutException("The window did not close.")
    End Sub

    Private Shared Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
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
    ''' Closes the program's windows from the innermost out, disposes every form it made, which
    ''' closing a modal window does not do, then closes frmSetup, which ends it. A form left undisposed
    ''' would reach Mono's finalizers, which fail on Windows Forms and end the whole test run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For attempt As Integer = 1 To 40
            Dim top As Form = OpenForms().LastOrDefault(Function(f) f.Visible AndAlso f IsNot main)
            If top Is Nothing Then Exit For
            top.BeginInvoke(New Action(Sub() top.Close()))
            WaitFor(Function() top.IsDisposed OrElse Not top.Visible)
        Next
        If uiThread.IsAlive Then
            OnUi(main, Sub()
                                       Dim forms As Object = Setup.My.MyProject.Forms
                                       For Each field As FieldInfo In forms.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                                           seen.Add(TryCast(field.GetValue(forms), Form))
                                       Next
                                       For Each f As Form In seen
                                           If f IsNot Nothing AndAlso f IsNot main AndAlso Not f.IsDisposed Then f.Dispose()
                                       Next
                                   End Sub)
            main.BeginInvoke(New Action(Sub() main.Close()))
        End If
        uiThread.Join(TimeSpan.FromSeconds(10))
        If Setup.mdlSql.glbConn IsNot Nothing Then Setup.mdlSql.glbConn.Close()
    End Sub
End Class

Imports System.Collections.Concurrent
Imports System.Diagnostics
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Form1 shown as the program shows it, with its message loop pumped by the test. The controller
''' stand-in writes each transfer on standard error, which goes to a file for the whole run.
''' </summary>
Friend Class Session
    Implements IDisposable

    Private Declare Function dup2 Lib "libc" (ByVal fd As Integer, ByVal fd2 As Integer) As Integer

    Friend Shared ReadOnly LeversPath As String = Path.Combine(Path.GetTempPath(), "levers-" & Process.GetCurrentProcess().Id)
    Private Shared ReadOnly LogPath As String = Path.Combine(Path.GetTempPath(), "controller-" & Process.GetCurrentProcess().Id & ".log")
    Private Shared ReadOnly LogFile As FileStream = CaptureStandardError()
    Private ReadOnly logStart As Long
    Friend ReadOnly Form As New WindowsApp1.Form1()

    Private Shared Function CaptureStandardError() As FileStream
        Environment.SetEnvironmentVariable("CONTROLLER_LEVERS", LeversPath)
        Dim file As New FileStream(LogPath, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
        dup2(file.SafeFileHandle.DangerousGetHandle().ToInt32(), 2)
        Return file
    End Function

    Friend Sub New(Optional levers As String = Nothing)
        Me.Levers = levers
        logStart = LogFile.Length
        Form.Show()
    End Sub

    ''' <summary>The lever report that the controller gives; Nothing makes its reads time out.</summary>
    Friend WriteOnly Property Levers As String
        Set(value As String)
            If value Is Nothing Then
                File.Delete(LeversPath)
            Else
                File.WriteAllText(LeversPath, value)
            End If
        End Set
    End Property

    ''' <summary>What the controller received since this session began, a line a transfer.</summary>
    Friend Function Received() As String()
        Using reader As New FileStream(LogPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            reader.Seek(logStart, SeekOrigin.Begin)
            Return New StreamReader(reader).ReadToEnd().Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    ''' <summary>Pumps the form's messages until the condition holds; False after the time.</summary>
    Friend Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(1)
        Loop
        Return True
    End Function

    ''' <summary>A mouse click: under Mono it runs the button's own OnClick before the Click event.</summary>
    Friend Shared Sub Click(button As ButtonBase)
        GetType(ButtonBase).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub

    ''' <summary>Types the address and locks it with the 運転開始 button.</summary>
    Friend Sub Choose(game As String, Optional address As String = Nothing)
        If address IsNot Nothing Then
            Form.TextBox1.Text = address
            Click(Form.RadioButton1)
        End If
        Form.ComboBox1.SelectedItem = game
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Lets the workers that are under way finish before the form goes.
        Form.Timer1.Stop()
        WaitFor(Function() False, 0.5)
        Form.Close()
        Levers = Nothing
    End Sub
End Class

''' <summary>The emulator stand-in, started with the window class that it shows.</summary>
Friend Class Emulator
    Implements IDisposable

    Private ReadOnly process As Process
    Private ReadOnly lines As New BlockingCollection(Of String)
    Friend ReadOnly Address As String

    Friend Sub New(windowClass As String)
        Dim folder = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(folder, "stubs"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim start As New ProcessStartInfo(Path.Combine(folder, "stubs", "emulator", "emulator"), windowClass) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        process = Process.Start(start)
        AddHandler process.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then lines.Add(e.Data)
        process.BeginOutputReadLine()
        Address = Nothing
        lines.TryTake(Address, 10000)
        Address = Address.Split(" "c)(1)
    End Sub

    ''' <summary>Sets a field of the game's memory, e.g. Send("l3", 85).</summary>
    Friend Sub Send(field As String, value As Object)
        process.StandardInput.WriteLine(field & " " & Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
        process.StandardInput.Flush()
    End Sub

    ''' <summary>Pumps the form until the emulator prints this line, e.g. "brake 1".</summary>
    Friend Function Printed(line As String) As Boolean
        Dim seen As String = Nothing
        Return Session.WaitFor(Function() lines.TryTake(seen) AndAlso seen = line)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        process.Kill()
        process.WaitForExit()
    End Sub
End Class

' The program as a user starts it: DMSClient.exe under Mono on the tests' display, from a copy of its folder. Its windows
' (Mono names each control's X window after its text) are found and clicked with xdotool.
Public Class StartTests
    Implements IDisposable

    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "dms-start-" & Guid.NewGuid().ToString("N"))
    Private Program As Process, Before As HashSet(Of Long) ' windows shown before the start are the test host's, not the program's (X may give either the higher ids)

    Public Sub New()
        TestDatabase.Open()
        Dim bin = IO.Path.GetDirectoryName(GetType(StartTests).Assembly.Location)
        IO.Directory.CreateDirectory(Folder)
        For Each f In IO.Directory.GetFiles(bin) : IO.File.Copy(f, IO.Path.Combine(Folder, IO.Path.GetFileName(f))) : Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Program IsNot Nothing AndAlso Not Program.HasExited Then Program.Kill() : Program.WaitForExit()
        IO.Directory.Delete(Folder, True)
    End Sub

    Private Sub Start()
        Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(Folder, "DMSClient.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = Folder}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Before = New HashSet(Of Long)(Ids("."))
        Program = Process.Start(psi)
    End Sub

    ''' <summary>The lines that xdotool prints for the arguments given.</summary>
    Private Shared Function Xdotool(args As String) As String()
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    Private Shared Function Ids(pattern As String) As IEnumerable(Of Long)
        Return Xdotool("search --onlyvisible --name """ & pattern & """").Select(Function(x) CLng(x)).ToList()
    End Function

    ''' <summary>A shown window of the program with that name, waiting up to the seconds given; when none came, the test
    ''' fails with what the program showed instead and its error log.</summary>
    Private Function Window(name As String, Optional seconds As Integer = 30) As Long
        For i = 1 To seconds * 4
            Dim found = Ids("^" & name & "$").Where(Function(id) Not Before.Contains(id)).ToList()
            If found.Count > 0 Then Return found(0)
            Threading.Thread.Sleep(250)
        Next
        Dim shown = Ids(".").Where(Function(id) Not Before.Contains(id)).SelectMany(Function(id) Xdotool("getwindowname " & id))
        Dim log = IO.Path.Combine(Folder, "ErrorLog.log")
        Throw New Xunit.Sdk.XunitException("No window """ & name & """ in " & seconds & " s. Program ended: " & Program.HasExited & ". Shown: " &
            String.Join(" | ", shown) & ". Error log: " & If(IO.File.Exists(log), IO.File.ReadAllText(log), "none"))
    End Function

    Private Sub Click(name As String)
        Process.Start("xdotool", "mousemove --window " & Window(name) & " 10 10 click 1").WaitForExit()
    End Sub

    ' D1, first start (no settings file): Save with the database box empty, as the server dialog opens, is refused with a
    ' message box and the dialog stays.
    <Fact>
    Public Sub FirstStartServerDialogRefusesAnEmptyDatabaseBox()
        IO.File.Delete(IO.Path.Combine(Folder, "AppSettings.xml"))
        Start()
        Assert.NotEqual(0, Window("Database server"))
        Click("Save")
        Assert.NotEqual(0, Window("OK", 10))
        Assert.False(Program.HasExited)
    End Sub

    ' D2: Cancel at the login ends the program without asking whether to exit.
    <Fact>
    Public Sub LoginCancelEndsTheProgram()
        Start()
        Assert.NotEqual(0, Window("Login"))
        Click("Cancel")
        Assert.True(Program.WaitForExit(15000))
    End Sub

End Class

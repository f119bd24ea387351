' Shared helper for the database tests: sets up the program's globals as 003 modGlobals.Main does (settings, error log,
' captions, encryption) and connects PMdb through the program's own clsDatabase to the SQL Server stand-in
' (server (local), database DMSData, SQL login ProduceManager). Needs scripts/db.sh start to have run.
Imports PMClassLib

Public Module TestDatabase
    Public Const Server As String = "(local)", Database As String = "DMSData", User As String = "ProduceManager", Password As String = "YOUR_DB_PASSWORD"
    Private ReadOnly Gate As New Object

    ''' <summary>The program's PMdb, open on the stand-in (opened again when it was closed).</summary>
    Public Function Open() As clsDatabase
        SyncLock Gate
            If PMdb Is Nothing Then
                SystemGlobals.IsService = True ' tests show no dialogs or message boxes
                enc.HighEncryption = True
                enc.Algorithm = TMGDevelopment.Security.CryptoText.AlgorithmEnum.TripleDES
                mySettings = New clsSettings
                ErrLog = New clsErrorLog
                LocalizationFunctions.SetCurrentCulture("")
                myCaptions = New clsCaptions("DMSClient.Captions", GetType(DMSClient.frmMain).Assembly)
                PMdb = New clsDatabase(False)
                PMdb.AppName = "DMS Client" ' Main sets the program's name; sessions in PM_UserLog are kept per application name
                PMdb.UpdateConnectionSettings(Server, Database, 30, eAuthenticationMode.SQLAuth, User, Password)
            End If
            If PMdb.cnn.State <> ConnectionState.Open AndAlso Not PMdb.OpenConnection(True) Then
                Throw New InvalidOperationException("No connection to " & Database & " on " & Server & ": run scripts/db.sh start")
            End If
            Return PMdb
        End SyncLock
    End Function

    ''' <summary>Runs a statement on PMdb.cnn (for setting up scratch objects); returns the row count.</summary>
    Public Function Exec(sql As String) As Integer
        Return New SqlClient.SqlCommand(sql, Open().cnn).ExecuteNonQuery()
    End Function

    ''' <summary>Runs a query on PMdb.cnn and returns the first column of the first row.</summary>
    Public Function Scalar(sql As String) As Object
        Return New SqlClient.SqlCommand(sql, Open().cnn).ExecuteScalar()
    End Function

    ''' <summary>The control of that name on the form (searched through its children).</summary>
    Public Function Find(Of T)(parent As Control, name As String) As T
        Return CType(CObj(parent.Controls.Find(name, True)(0)), T)
    End Function

    ''' <summary>Runs the action while a timer answers every modal box (OK/Yes, typing reply into an input box); returns their texts.</summary>
    Public Function Answering(action As Action, Optional reply As String = Nothing) As List(Of String)
        Dim seen As New List(Of String), t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                   Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   seen.Add(If(msg Is Nothing, f.Text, CStr(msg.GetValue(f))))
                                   If reply IsNot Nothing Then f.Controls.OfType(Of TextBox)().ToList().ForEach(Sub(box) box.Text = reply)
                                   f.DialogResult = If(msg Is Nothing, DialogResult.OK, DialogResult.Yes)
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Runs the action while an SMTP sink listens on 127.0.0.1:25 (README), then puts the mail settings back; returns what the sink printed.</summary>
    Public Function MailSent(action As Action) As String
        Dim s = SystemGlobals.mySettings, saved = {s("SmtpServer"), s("SmtpDefaultCred"), s("SMTPAuth")}
        Dim received As New Text.StringBuilder
        Using sink = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-u -m smtpd -n -c DebuggingServer 127.0.0.1:25") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            AddHandler sink.OutputDataReceived, Sub(o, e)
                                                    SyncLock received : received.AppendLine(e.Data) : End SyncLock
                                                End Sub
            sink.BeginOutputReadLine() ' read as it comes: a PDF attachment is larger than the pipe holds
            Try
                For i = 1 To 50 ' until the sink listens
                    Try
                        Using c As New Net.Sockets.TcpClient("127.0.0.1", 25) : End Using
                        Exit For
                    Catch ex As Net.Sockets.SocketException
                        Threading.Thread.Sleep(100)
                    End Try
                Next
                action()
            Finally
                sink.Kill()
                sink.WaitForExit() ' the port is free again for the next test
                s("SmtpServer") = saved(0) : s("SmtpDefaultCred") = saved(1) : s("SMTPAuth") = saved(2)
            End Try
        End Using
        SyncLock received : Return received.ToString() : End SyncLock
    End Function
End Module

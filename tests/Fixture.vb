Imports System.Reflection
Imports System.Threading

''' <summary>
''' What the tests share: the databases of stubs/env.sh, the main window filled in as a user
''' fills it, an answer to the program's dialogs, and the program run as a process.
''' </summary>
Module Fixture
    Public ReadOnly Stubs As String = Environment.GetEnvironmentVariable("STUBS")
    Public ReadOnly Work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "copiedb-work")).FullName
    Public ReadOnly Program As String = GetType(CopieDB).Assembly.Location
    Public ReadOnly Tables As String() = {"data", "minimaxi", "alldata", "noaa_jour", "noaa_mois"}
    ''' <summary>The texts of the message boxes answered so far, the newest last.</summary>
    Public ReadOnly Boxes As New List(Of String)
    ''' <summary>The button that the answerer presses on the message boxes.</summary>
    Public Answer As DialogResult = DialogResult.OK
    Private answerer As Thread

    ''' <summary>Runs SQL as the server's root user with the mariadb client; returns its output.</summary>
    Function Sql(database As String, statements As String) As String
        Dim info As New ProcessStartInfo("mariadb", "--no-defaults -N -uroot --socket=" & Environment.GetEnvironmentVariable("DB_DIR") & "/sock " & database) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            p.StandardInput.Write(statements)
            p.StandardInput.Close()
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>The source database as stubs/source.sql makes it, and an empty target.</summary>
    Sub ResetDatabases()
        Run("bash", "-c "". '" & Stubs & "/env.sh' && reset_db""")
    End Sub

    ''' <summary>The source and the target as a finished first copy leaves them.</summary>
    Sub CopiedDatabases()
        ResetDatabases()
        For Each table In Tables
            Sql("meteo_cible", "CREATE TABLE " & table & " LIKE meteo." & table & "; INSERT INTO " & table & " SELECT * FROM meteo." & table & ";")
        Next
    End Sub

    Function Count(database As String, table As String) As Integer
        Return CInt(Sql(database, "SELECT COUNT(*) FROM " & table))
    End Function

    ''' <summary>The program's main window, shown once, as the program shows it.</summary>
    Function MainForm() As CopieDB
        If answerer Is Nothing Then
            answerer = New Thread(AddressOf AnswerDialogs) With {.IsBackground = True}
            answerer.Start()
        End If
        Dim form = MyApp.MyProject.Forms.CopieDB
        If Not form.Visible Then form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Fills the fields as the README says, for a copy from "meteo" to "meteo_cible".</summary>
    Function FilledForm(Optional password As String = "meteo") As CopieDB
        Dim form = MainForm()
        form.host.Text = "127.0.0.1" : form.Port.Text = Environment.GetEnvironmentVariable("DB_PORT")
        form.user.Text = "meteo" : form.pw.Text = password : form.database.Text = "meteo" : form.table.Text = "data"
        form.driver.SelectedItem = "MySQL ODBC MariaDB"
        form.Dhost.Text = "127.0.0.1" : form.Dport.Text = form.Port.Text
        form.Duser.Text = "meteo" : form.Dpw.Text = "meteo" : form.Ddatabase.Text = "meteo_cible"
        form.Ddriver.SelectedItem = "MySQL ODBC MariaDB"
        I_Repert = Work
        form.RepMy.Text = Stubs
        form.DataChk.Checked = True : form.MiniMaxiChk.Checked = True : form.AlldataChk.Checked = True : form.NOAAChk.Checked = True
        ' Fresh connections, as at a start of the program.
        DBase.L_DéConnexion_DB() : DBase.D_DéConnexion_DB()
        db_L = New Odbc.OdbcConnection : db_D = New Odbc.OdbcConnection
        Return form
    End Function

    ''' <summary>Pumps the window's messages until the condition holds; False after the time limit.</summary>
    Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 60) As Boolean
        Dim limit = Date.Now.AddSeconds(seconds)
        While Not condition()
            If Date.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(100)
        End While
        Return True
    End Function

    ''' <summary>Does what a user does and gives the text of the last message box that it opened.</summary>
    Function BoxAfter(action As Action) As String
        Dim seen = Boxes.Count
        action()
        Assert.True(WaitFor(Function() Boxes.Count > seen, 20), "no message box")
        Return Boxes(Boxes.Count - 1)
    End Function

    ''' <summary>Presses Answer on every message box and OK on every other dialog that the program opens, on whatever thread, and keeps the texts of its message boxes.</summary>
    Private Sub AnswerDialogs()
        Dim answered As New HashSet(Of Form)
        Dim box = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic)
        Dim text = box.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Do
            Thread.Sleep(200)
            Try
                For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.IsHandleCreated).ToArray()
                    If Not answered.Add(dialog) Then Continue For
                    If dialog.GetType() Is box Then
                        SyncLock Boxes
                            Boxes.Add(CStr(text.GetValue(dialog)))
                        End SyncLock
                        dialog.BeginInvoke(New MethodInvoker(Sub() dialog.DialogResult = Answer))
                    Else
                        dialog.BeginInvoke(New MethodInvoker(Sub() dialog.AcceptButton.PerformClick()))
                    End If
                Next
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Sub

    ''' <summary>Starts the built program as a user does, with HOME as its documents folder; gives its window.</summary>
    Function StartProgram(home As String, ByRef window As Long) As Process
        Dim before = Windows()
        Dim info As New ProcessStartInfo("mono", """" & Program & """") With {.UseShellExecute = False}
        info.EnvironmentVariables("HOME") = home
        Dim p = Process.Start(info)
        Assert.True(WaitFor(Function() Windows().Except(before).Any(), 60), "the window did not open")
        window = Windows().Except(before).First()
        Run("xdotool", "windowactivate --sync " & window & " sleep 1")
        Return p
    End Function

    ''' <summary>The visible main windows of this process and of the programs that the tests start.</summary>
    Function Windows() As Long()
        Return Run("sh", "-c ""xdotool search --onlyvisible --name 'Copie DB locale' || true""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(id) CLng(id)).ToArray()
    End Function

    ''' <summary>Runs a command to its end within the time limit, asserts that it succeeds and gives its output.</summary>
    Function Run(command As String, arguments As String, Optional seconds As Integer = 20) As String
        Dim info As New ProcessStartInfo("timeout", seconds & " " & command & " " & arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, command & " " & arguments & " failed")
            Return output.Trim()
        End Using
    End Function
End Module

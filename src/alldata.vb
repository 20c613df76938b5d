Option Compare Text

Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Module alldata


    ''' <summary>
    ''' Opened and closed by CreateBackup; OnDataReceived1 writes each dump line to it from the
    ''' process's output callbacks.
    ''' </summary>
    Private OutputStream1 As StreamWriter
    Private InputStream1 As StreamReader

    Private OutputStream2 As StreamWriter
    Private InputStream2 As StreamReader


    ''' <summary>
    ''' The table gets no key here, so rows load without index upkeep; RestoreBackup adds the key
    ''' after loading. Returns False after showing and logging the error, and RestoreBackup turns
    ''' that into an exception.
    ''' </summary>
    Private Function Create_Alldata() As Boolean
        Dim req1 As String
        req1 = "  CREATE TABLE " & " IF NOT EXISTS " & " `alldata` ( " &
             "  `DateTime` datetime DEFAULT 0, " &
             "  `T` double DEFAULT 0, " &
             "  `Tmax` double DEFAULT 0, " &
             "  `Tmin` double DEFAULT 0, " &
             "  `H` double DEFAULT 0, " &
             "  `D` double DEFAULT 0, " &
             "  `W` double DEFAULT 0, " &
             "  `G` double DEFAULT 0, " &
             "  `B` double DEFAULT 0, " &
             "  `RR` double DEFAULT 0, " &
             "  `R` double DEFAULT 0, " &
             "  `P` double DEFAULT 0, " &
             "  `S` double DEFAULT 0, " &
             "  `UV` double DEFAULT 0, " &
             "  `A` double DEFAULT 0, " &
             "  `tstamp` bigint(20) NOT NULL " &
             " ) ENGINE=InnoDB DEFAULT CHARSET=latin1; "
        Try
            req1 = Encode(req1)
            cmd = New Odbc.OdbcCommand(req1, db_D)
            cmd.ExecuteNonQuery()
            Create_Alldata = True

        Catch ex As Exception
            MsgBox("La table alldata  n'a pas pu être créée !!!" & vbCr & ex.ToString, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Erreur critique")
            log.Log(Now.ToString & "La table alldata  n'a pas pu être créée !!!" & vbCr & ex.ToString)
            Create_Alldata = False
        End Try
    End Function

    Public WithEvents Bgw1 As New BackgroundWorker
    ''' <summary>
    ''' The order matters: RestoreBackup reads the file that CreateBackup has just closed. An
    ''' exception from either reaches Bgw1_RunWorkerCompleted as e.Error.
    ''' </summary>
    Public Sub Bgw1_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles Bgw1.DoWork
        Application.DoEvents()
        CreateBackup()
        RestoreBackup()
    End Sub

    ''' <summary>
    ''' Raised on the window's thread, even when DoWork throws: then the failure is shown, fin_3
    ''' stays False and the chain stops there.
    ''' </summary>
    Public Sub Bgw1_RunWorkerCompleted(ByVal sender As Object, _
                        ByVal e As RunWorkerCompletedEventArgs) _
Handles Bgw1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            CopieDB.MaJ_Statut("Échec du chargement initial de la table alldata, voir les logs", Color.Red)
            Exit Sub
        End If
        ' Only on success: the timer restarts and fin_3 is set before the next table's copy
        ' begins.
        CopieDB.Timer1.Start()
        CopieDB.PB2.Image = My.Resources.led_vert
        fin_3 = True
        Application.DoEvents()
        Call CopieDB.NouvelleTable("noaa_jour")
    End Sub

    ''' <summary>
    ''' Quotes one command-line argument by the usual Windows parsing rules. Backslashes before a
    ''' quote are doubled and the quote is escaped, so a"b becomes "a\"b". Trailing backslashes are
    ''' doubled so they don't escape the closing quote: C:\d\ becomes "C:\d\\". Nothing gives "".
    ''' </summary>
    Friend Function QuoteArg(ByVal value As String) As String
        Dim s As String = If(value, "")
        s = Regex.Replace(s, "(\\*)""", "$1$1\""")
        s = Regex.Replace(s, "(\\+)$", "$1$1")
        Return """" & s & """"
    End Function

    Private Sub CreateBackup()

        Dim Repname As String = I_Repert & "\\alldata.sql"
        Try
            If My.Computer.FileSystem.FileExists(Repname) Then
                My.Computer.FileSystem.DeleteFile(Repname, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
            End If
        Catch ex As Exception
            ff = "a"
        End Try
        ' False truncates any file the delete above could not remove.
        OutputStream1 = New StreamWriter(Repname, False, Text.Encoding.UTF8)

        Dim filespec As String = ""

        filespec = I_MyRep & "\\mysqldump.exe"

        Dim myProcessStartInfo As New ProcessStartInfo(filespec)
        ' Extended inserts put many rows in one INSERT statement, so one failing part loses all of
        ' its rows.
        ' The password goes in the environment, as for the data dump.
        myProcessStartInfo.Arguments = "--no-defaults --comments=False --default-character-set=utf8 --max_allowed_packet=1G --host=" & QuoteArg(L_host) &
        " --extended-insert=true --user=" & QuoteArg(L_user) &
        " --quote-names=FALSE --create-options=FALSE --port=" & L_port & " " & QuoteArg(L_db) & " alldata"
        myProcessStartInfo.EnvironmentVariables("MYSQL_PWD") = L_pw
        myProcessStartInfo.WindowStyle = ProcessWindowStyle.Minimized
        myProcessStartInfo.FileName = filespec
        myProcessStartInfo.RedirectStandardError = True
        myProcessStartInfo.RedirectStandardInput = False
        myProcessStartInfo.RedirectStandardOutput = True
        myProcessStartInfo.UseShellExecute = False
        myProcessStartInfo.CreateNoWindow = True
        myProcessStartInfo.ErrorDialog = False

        Dim myProcess As New Process
        Dim erreur As Exception = Nothing
        Try
            myProcess.StartInfo = myProcessStartInfo
            AddHandler myProcess.OutputDataReceived, AddressOf OnDataReceived1
            myProcess.Start()
            myProcess.BeginOutputReadLine()
            ' The parameterless wait also waits for the asynchronous output to be drained, so
            ' every line is in the file before Flush.
            myProcess.WaitForExit()
            ' A nonzero exit code becomes an exception whose message is mysqldump's error text.
            If myProcess.ExitCode <> 0 Then Throw New Exception(myProcess.StandardError.ReadToEnd())
        Catch ex As Exception
            log.Log("Erreur chargement initial alldata !!!" & vbCr & ex.ToString)
            ff = "a"
            erreur = ex
        End Try
        ' Runs whether or not the dump failed, so the file is always closed before the error is
        ' rethrown.
        OutputStream1.Flush()
        OutputStream1.Close()
        myProcess.Close()
        ' A failed dump ends the worker here, before the restore.
        If erreur IsNot Nothing Then Throw erreur

    End Sub

    Private Sub OnDataReceived1(ByVal Sender As Object, ByVal e As DataReceivedEventArgs)

        ' Nothing in e.Data marks the end of the output stream and writes nothing.
        If Not e.Data Is Nothing Then
            Dim ss As String
            ss = e.Data

            ' Turns the line back into bytes with the system default code page and decodes them as
            ' UTF-8. This restores multibyte characters only when the line was first decoded with
            ' that same code page.
            Dim b1 As Byte() = System.Text.Encoding.Default.GetBytes(ss)
            ss = System.Text.Encoding.UTF8.GetString(b1)

            OutputStream1.WriteLine(ss)
        End If

    End Sub

    Private Sub RestoreBackup()
        Dim repname As String = I_Repert & "\\alldata.sql"
        Dim sr As New StreamReader(repname)
        Dim str As String
        str = sr.ReadToEnd()
        Dim Separators() As String = {"INSERT"}
        ' The split is case-sensitive. sParts(0) holds everything before the first INSERT,
        ' including the dump's own table statements; the loop skips it, which is why
        ' Create_Alldata runs instead.
        Dim sParts() As String = str.Split(Separators, StringSplitOptions.None)
        Try
            D_Connexion_DB()
            If Not Create_Alldata() Then Throw New Exception("Create_Alldata")

            str = "LOCK TABLES alldata WRITE;"
            cmd = New Odbc.OdbcCommand(str, db_D)
            cmd.ExecuteNonQuery()


            Dim i As Integer
            For i = 1 To UBound(sParts)
                Try

                    ' With autocommit off, each INSERT part is committed on its own. A part that
                    ' fails is logged and skipped and the loop goes on.
                    str = "SET autocommit=0;"
                    cmd = New Odbc.OdbcCommand(str, db_D)
                    cmd.ExecuteNonQuery()

                    ' Split removed the keyword, so it is put back.
                    str = "INSERT " & sParts(i)

                    Dim pos As Integer
                    pos = InStr(str, "/*")
                    If pos > 0 Then
                        str = str.Substring(0, pos - 1)
                    End If

                    cmd = New Odbc.OdbcCommand(str, db_D)
                    cmd.ExecuteNonQuery()

                    str = "COMMIT;"
                    cmd = New Odbc.OdbcCommand(str, db_D)
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    log.Log("Erreur chargement initial alldata !!!" & vbCr & ex.ToString)
                End Try
                GC.Collect()

            Next
            ' Runs only if every statement up to here ran without throwing; a failed INSERT part
            ' does not stop it.
            str = "UNLOCK TABLES;"
            cmd = New Odbc.OdbcCommand(str, db_D)
            cmd.ExecuteNonQuery()

            ' Fails if tstamp holds duplicates or the table already has a key. The exception then
            ' reaches RunWorkerCompleted as e.Error.
            str = "ALTER TABLE alldata ADD PRIMARY KEY(tstamp);"
            cmd = New Odbc.OdbcCommand(str, db_D)
            cmd.ExecuteNonQuery()

            str = "CREATE INDEX ix_datetime ON alldata (datetime) ;"
            cmd = New Odbc.OdbcCommand(str, db_D)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            log.Log("Erreur chargement initial alldata !!!" & vbCr & ex.ToString)
            ' Rethrown so the worker's completion handler sees the failure.
            Throw
        Finally
            sr.Close()
            D_DéConnexion_DB()
        End Try

    End Sub

End Module

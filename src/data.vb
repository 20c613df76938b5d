' Copies the data table, read with mysqldump from database L_db on L_host, into the database that
' D_Connexion_DB opens, as the first stage of a chain of table copies. Bgw1's DoWork runs
' CreateBackup and then RestoreBackup on a worker thread. CreateBackup streams the dump into
' I_Repert\data.sql through OnDataReceived1. RestoreBackup drops the table, rebuilds it with
' Create_Data and replays the file's INSERT statements one by one. A successful run hands over to
' CopieDB.NouvelleTable("minimaxi"). Option Compare Text makes = and InStr ignore case, but
' String.Split still compares ordinally.
Option Compare Text
Imports System.IO
Imports System.Text
Imports System.ComponentModel

Module data
    ''' <summary>
    ''' Writer for the dump file. CreateBackup opens it before mysqldump starts, OnDataReceived1
    ''' writes to it from the process's output thread, and it may only be closed after WaitForExit
    ''' has returned.
    ''' </summary>
    Dim OutputStream1 As StreamWriter
    Dim InputStream1 As StreamReader


    Dim OutputStream2 As StreamWriter
    Dim InputStream2 As StreamReader
    ''' <summary>
    ''' Builds and runs the CREATE TABLE for the table named by L_table, then returns True on
    ''' success. On failure it shows and logs the error and returns False, which RestoreBackup turns
    ''' into an exception. No primary key or index is declared here, because RestoreBackup adds them
    ''' after the rows are loaded. IF NOT EXISTS leaves an existing table untouched, so this layout
    ''' only takes effect because RestoreBackup drops the table first.
    ''' </summary>
    Private Function Create_Data() As Boolean
        Dim db As String = ""

        D_Connexion_DB()
        ' creation nouvelle table
        db = "  CREATE TABLE  IF NOT EXISTS  `" & L_table & "` (  " &
            " `tstamp` bigint(20) NOT NULL ,  " &
            " `recdateUTC` bigint(20) DEFAULT 0 ,  " &
            " `recdateTZ` bigint(20) DEFAULT 0 ,  " &
            " `archiveInterval` tinyint(4) DEFAULT 0 ,  " &
            " `winddir` double DEFAULT 0 ,  " &
            " `windspeed` double DEFAULT 0 ,  " &
            " `windgust` double DEFAULT 0 ,  " &
            " `indoorhumidity` double DEFAULT 0 ,  " &
            " `outdoorhumidity` double DEFAULT 0 ,  " &
            " `indoortemperature` double DEFAULT 0 ,  " &
            " `outdoortemperature` double DEFAULT 0 ,  " &
            " `hioutdoortemperature` double DEFAULT 0 ,  " &
            " `lowoutdoortemperature` double DEFAULT 0 ,  " &
            " `barometricpressure` double DEFAULT 0 ,  " &
            " `evapotranspiration` double DEFAULT 0 ,  " &
            " `uvindex` double DEFAULT 0 ,  " &
            " `solarradiation` double DEFAULT 0 ,  " &
            " `windchill` double DEFAULT 0 ,  " &
            " `indoorheatindex` double DEFAULT 0 ,  " &
            " `outdoorheatindex` double DEFAULT 0 ,  " &
            " `dewpoint` double DEFAULT 0 ,  " &
            " `frostpoint` double DEFAULT 0 ,  " &
            " `sealevelpressure` double DEFAULT 0 ,  " &
            " `barometer3H` double DEFAULT 0 ,  " &
            " `pressurealtitude` double DEFAULT 0 ,  " &
            " `cloudbase` double DEFAULT 0 ,  " &
            " `airdensity` double DEFAULT 0 ,  " &
            " `virtualtemperature` double DEFAULT 0 ,  " &
            " `vaporpressure` double DEFAULT 0 ,  " &
            " `windrun` double DEFAULT 0 ,  " &
            " `windrundaily` double DEFAULT 0 ,  " &
            " `windrunmonthly` double DEFAULT 0 ,  " &
            " `windrunyearly` double DEFAULT 0 ,  " &
            " `moonphase` double DEFAULT 0 ,  " &
            " `daily_ET` double DEFAULT 0 ,  " &
            " `daily_UV` double DEFAULT 0 ,  " &
            " `daily_SolarRad` double DEFAULT 0 ,  " &
            " `instantrain` double DEFAULT 0 ,  " &
            " `rain_hourly` double DEFAULT 0 ,  " &
            " `rain_daily` double DEFAULT 0 ,  " &
            " `last24hrrain` double DEFAULT 0 ,  " &
            " `rain_monthly` double DEFAULT 0 ,  " &
            " `rain_yearly` double DEFAULT 0 ,  " &
            " `rain_total` double DEFAULT 0 ,  " &
            " `rainrate` double DEFAULT 0 ,  " &
            " `hiuv` double DEFAULT 0 ,  " &
            " `hisolarrad` double DEFAULT 0 ,  " &
            " `hiTHSW` double DEFAULT 0 ,  " &
            " `lowTHSW` double DEFAULT 0 ,  " &
            " `hiTHW` double DEFAULT 0 ,  " &
            " `lowTHW` double DEFAULT 0 ,  " &
            " `degdaysheating` double DEFAULT 0 ,  " &
            " `degdayscooling` double DEFAULT 0 ,  " &
            " `degdaysheatingdaily` double DEFAULT 0 ,  " &
            " `degdayscoolingdaily` double DEFAULT 0 ,  " &
            " `degdaysheatingmonthly` double DEFAULT 0 ,  " &
            " `degdayscoolingmonthly` double DEFAULT 0 ,  " &
            " `degdaysheatingyearly` double DEFAULT 0 ,  " &
            " `degdayscoolingyearly` double DEFAULT 0 ,  " &
            " `ch1temperature` double DEFAULT 0 ,  " &
            " `ch1humidity` double DEFAULT 0 ,  " &
            " `ch2temperature` double DEFAULT 0 ,  " &
            " `ch2humidity` double DEFAULT 0 ,  " &
            " `ch3temperature` double DEFAULT 0 ,  " &
            " `ch3humidity` double DEFAULT 0 ,  " &
            " `soil1temperature` double DEFAULT 0 ,  " &
            " `soil1moisture` double DEFAULT 0 ,  " &
            " `leaf1Wetness` double DEFAULT 0 ,  " &
            " `soil2temperature` double DEFAULT 0 ,  " &
            " `soil2moisture` double DEFAULT 0 ,  " &
            " `leaf2Wetness` double DEFAULT 0 ,  " &
            " `soil3temperature` double DEFAULT 0 ,  " &
            " `soil3moisture` double DEFAULT 0 ,  " &
            " `leaf3Wetness` double DEFAULT 0 ,  " &
            " `soil4temperature` double DEFAULT 0 ,  " &
            " `soil4moisture` double DEFAULT 0 ,  " &
            " `leaf4Wetness` double DEFAULT 0 ,  " &
            " `AMJ` double DEFAULT '000000'    " &
    ") ENGINE=InnoDB DEFAULT CHARSET=latin1;"


        Try
            db = DBase.Encode(db)
            cmd = New Odbc.OdbcCommand(db, db_D)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Called from RestoreBackup, so this message box is raised from Bgw1's worker thread,
            ' not the window's thread.
            MsgBox("La table data  n'a pas pu être créée !!!" & vbCr & ex.ToString, MsgBoxStyle.Critical, "Erreur critique")
            log.Log(Now.ToString & "La table data  n'a pas pu être créée !!!" & vbCr & ex.ToString)
            Return False
        End Try
    End Function

    Public WithEvents Bgw1 As New BackgroundWorker
    ''' <summary>
    ''' Runs on a thread-pool thread. An exception from either call ends DoWork and reaches
    ''' Bgw1_RunWorkerCompleted as e.Error. Because CreateBackup throws on a failed dump,
    ''' RestoreBackup is skipped in that case.
    ''' </summary>
    Public Sub Bgw1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Bgw1.DoWork

        CreateBackup()
        RestoreBackup()
    End Sub
    ''' <summary>
    ''' RunWorkerCompleted is raised on the window's thread, also when DoWork ended with an
    ''' exception: then the failure is shown, fin_1 stays False and the chain stops there.
    ''' </summary>
    Public Sub Bgw1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Bgw1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            CopieDB.MaJ_Statut("Échec du chargement initial de la table data, voir les logs", Color.Red)
            Exit Sub
        End If
        fin_1 = True
        ' Lets the window handle pending messages, such as repaints of the status, before PB2
        ' changes and the next table starts.
        Application.DoEvents()
        ' Lance le programme demande
        CopieDB.PB2.Image = My.Resources.led_vert
        ' Passes control to the next table copy. The minimaxi module's completion handler
        ' continues the chain with "alldata".
        CopieDB.NouvelleTable("minimaxi")
    End Sub
    ''' <summary>
    ''' Dumps the data table of L_db into I_Repert\data.sql. A failed delete of the old file is
    ''' ignored, because the StreamWriter below opens with append False and overwrites it anyway.
    ''' A dump that fails to start or ends with an error is logged and thrown once the file is
    ''' closed, so the restore does not run.
    ''' </summary>
    Private Sub CreateBackup()
        Dim FichierSQL As String

        ' Visual Basic has no backslash escapes, so the path gets two separators, for example
        ' C:\dump\\data.sql. Windows reads the doubled separator as one.
        FichierSQL = I_Repert & "\\data.sql"

        Try
            If My.Computer.FileSystem.FileExists(FichierSQL) Then My.Computer.FileSystem.DeleteFile(FichierSQL, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        Catch ex As Exception
            ff = "a"
        End Try

        ' With append False the file is created or truncated here, before mysqldump runs, so a
        ' failed dump leaves a short or empty file behind.
        OutputStream1 = New StreamWriter(FichierSQL, False, System.Text.Encoding.UTF8)

        Dim cmd As String
        ' Runs the mysqldump.exe in I_MyRep, not one found on the PATH.
        cmd = I_MyRep & "\\mysqldump.exe"
        Dim startInfo As New ProcessStartInfo(cmd)
        ' The dump also holds a CREATE TABLE, but RestoreBackup runs only the INSERT statements,
        ' so the table layout always comes from Create_Data. Extended inserts put many rows into
        ' each INSERT, which keeps the number of statements sent one by one small.
        ' The password goes in the environment, where other users' process lists do not show it.
        startInfo.Arguments = "--no-defaults --comments=False --default-character-set=utf8 --max_allowed_packet=4M --host=" & QuoteArg(L_host) & " --extended-insert=true --user=" & QuoteArg(L_user) & " --quote-names=FALSE --create-options=FALSE --port=" & L_port & " " & QuoteArg(L_db) & " data"
        startInfo.EnvironmentVariables("MYSQL_PWD") = L_pw

        startInfo.WindowStyle = ProcessWindowStyle.Minimized
        startInfo.FileName = cmd
        startInfo.RedirectStandardError = True
        startInfo.RedirectStandardInput = False
        startInfo.RedirectStandardOutput = True
        ' UseShellExecute must be False for the stream redirection and for the MYSQL_PWD entry in
        ' EnvironmentVariables to take effect.
        startInfo.UseShellExecute = False
        startInfo.CreateNoWindow = True

        startInfo.ErrorDialog = False
        Dim proc As New Process
        Dim erreur As Exception = Nothing

        Try

            proc.StartInfo = startInfo
            ' The handler must be attached before BeginOutputReadLine starts the asynchronous line
            ' reading.
            AddHandler proc.OutputDataReceived, AddressOf OnDataReceived1

            proc.Start()
            proc.BeginOutputReadLine()
            ' WaitForExit without a timeout also waits until the asynchronous output reaches its
            ' end, so every line is in OutputStream1 before the flush below.
            proc.WaitForExit()
            ' Standard error is read only after exit, and only to build the message for a non-zero
            ' exit code, for example when the connection to L_host fails.
            If proc.ExitCode <> 0 Then Throw New Exception(proc.StandardError.ReadToEnd())
        Catch ex As Exception
            log.Log("Erreur chargement iniial data !!!" & vbCr & ex.ToString)

            ff = "a"
            ' The error is kept rather than thrown here, so the writer and the process are closed
            ' first.
            erreur = ex
        End Try

        OutputStream1.Flush()
        OutputStream1.Close()
        proc.Close()
        ' Rethrowing with Throw erreur restarts the exception's stack trace. The full original
        ' text is already in the log.
        If erreur IsNot Nothing Then Throw erreur
    End Sub
    ''' <summary>
    ''' Called once per output line on a thread other than the worker's. e.Data is Nothing at the
    ''' end of the stream, and then nothing is written.
    ''' </summary>
    Private Sub OnDataReceived1(ByVal Sender As Object, ByVal e As DataReceivedEventArgs)
        Dim S As String
        If Not e.Data Is Nothing Then
            S = e.Data

            ' Turns the line's characters back into bytes of Encoding.Default and reads those
            ' bytes as UTF-8. This undoes a single-byte decode of the UTF-8 that
            ' --default-character-set=utf8 asks for. For example, the two characters that the
            ' bytes C3 A9 of "é" become are restored to "é".
            Dim b1 As Byte() = Encoding.Default.GetBytes(S)
            S = Encoding.UTF8.GetString(b1)

            ' WriteLine restores the line break that line-by-line reading removed, so multi-line
            ' statements keep their breaks.
            OutputStream1.WriteLine(S)
        End If
    End Sub
    ''' <summary>
    ''' Reads the whole dump into memory, cuts it into INSERT statements, rebuilds the table and
    ''' loads the statements under a write lock. It then adds the primary key and the amj index. A
    ''' failure outside the per-statement loop is logged and rethrown to DoWork.
    ''' </summary>
    Private Sub RestoreBackup()
        Dim datafile As String = I_Repert & "\\data.sql"
        Dim s As StreamReader
        s = New StreamReader(datafile)
        Dim fichiersql As String = s.ReadToEnd()

        Dim Separate As String() = New String() {"INSERT"}
        ' Every "INSERT" starts a new piece, and the word itself is removed. Piece 0 is everything
        ' before the first INSERT, including the dump's CREATE TABLE, so the loop starts at 1. For
        ' "X INSERT INTO data VALUES (1);", Lignes is {"X ", " INTO data VALUES (1);"} and UBound
        ' is 1. A file with no INSERT loads no rows.
        Dim Lignes = fichiersql.Split(Separate, StringSplitOptions.None)
        Try
            D_Connexion_DB()

            ' Dropping first makes Create_Data's IF NOT EXISTS really create the table with its
            ' own layout.
            Dim cmdSQl As String = "DROP TABLE IF EXISTS data;"
            cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
            cmd.ExecuteNonQuery()


            If Not Create_Data() Then Throw New Exception("Create_Data")
            ' Other sessions cannot read or write data until UNLOCK TABLES below.
            cmdSQl = "LOCK TABLES data WRITE;"
            cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
            cmd.ExecuteNonQuery()

            Dim i As Integer
            Dim P As Integer
            For i = 1 To UBound(Lignes)
                Try
                    ' With autocommit off, each INSERT is committed on its own. A statement that
                    ' fails is logged and skipped, its rows are missing from the copy, and the loop
                    ' goes on.
                    cmdSQl = "SET autocommit=0;"
                    cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
                    cmd.ExecuteNonQuery()

                    cmdSQl = "INSERT " & Lignes(i)
                    P = InStr(cmdSQl, "/*")
                    If P > 0 Then cmdSQl = cmdSQl.Substring(0, P - 1)

                    cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
                    cmd.ExecuteNonQuery()

                    cmdSQl = "COMMIT;"
                    cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    log.Log("Erreur chargement initial data !!!" & vbCr & ex.ToString)
                End Try
                ' A full collection is forced after every statement, so its cost grows with the
                ' number of INSERT pieces.
                GC.Collect()
            Next

            cmdSQl = "UNLOCK TABLES;"
            cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
            cmd.ExecuteNonQuery()

            ' If the loaded rows hold a duplicate tstamp, this fails, and the Catch skips the
            ' index.
            cmdSQl = "ALTER TABLE data ADD PRIMARY KEY(tstamp);"
            cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
            cmd.ExecuteNonQuery()

            ' Built after the load, like the primary key, and only reached when the key was added.
            cmdSQl = "CREATE INDEX ix_AMJ ON data (amj) ;"
            cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            log.Log("Erreur chargement initial data !!!" & vbCr & ex.ToString)
            ' Throw without an argument keeps the stack trace, and DoWork passes the exception on
            ' as e.Error.
            Throw
        Finally
            ' The reader and the connection are closed whether or not the import failed.
            s.Close()
            D_DéConnexion_DB()
        End Try


    End Sub
End Module

' Copies the minimaxi table the same way the data module copies data, as the next stage of the
' same chain. Bgw1's DoWork has mysqldump write the table into I_Repert\minimaxi.sql and then
' replays its INSERT statements into the database that D_Connexion_DB opens. The target table is
' built by Create_MiniMaxi with its keys already in place. After a successful run,
' CopieDB.NouvelleTable("alldata") continues the chain.
Option Compare Text
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Module minimaxi
    Dim OutputStream1 As StreamWriter
    Dim InputStream1 As StreamReader


    Dim OutputStream2 As StreamWriter
    Dim InputStream2 As StreamReader
    ''' <summary>
    ''' Unlike Create_Data, the table name is fixed. The primary key on tstamp and the single-column
    ''' indexes on annee, mois and jour are part of the CREATE, so they exist before any row is
    ''' loaded. Returns False after the message box and the log, which RestoreBackup turns into an
    ''' exception.
    ''' </summary>
    Private Function Create_MiniMaxi() As Boolean
        Dim db As String = "CREATE TABLE  IF NOT EXISTS  `minimaxi` ( " &
           " `tstamp` bigint(20) NOT NULL , " &
           " `recdateTZ` bigint(20) DEFAULT 0 , " &
           " `recdateUTC` bigint(20) DEFAULT 0 ,annee VARCHAR(4) NOT NULL, mois VARCHAR(2) NOT NULL, jour VARCHAR(2) NOT NULL," &
            " `ventdom` varchar(3) NOT NULL , " &
            " `t_out_mini` double DEFAULT 0 , " &
            " `TStamp_t_out_mini` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_t_out_mini` bigint(20) DEFAULT 0 , " &
            " `t_out_maxi` double DEFAULT 0 , " &
            " `TStamp_t_out_maxi` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_t_out_maxi` bigint(20) DEFAULT 0 , " &
            " `h_out_mini` double DEFAULT 0 , " &
            " `TStamp_h_out_mini` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_h_out_mini` bigint(20) DEFAULT 0 , " &
            " `h_out_maxi` double DEFAULT 0 , " &
            " `TStamp_h_out_maxi` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_h_out_maxi` bigint(20) DEFAULT 0 , " &
            " `chill_mini` double DEFAULT 0 , " &
            " `TStamp_chill_mini` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_chill_mini` bigint(20) DEFAULT 0 , " &
            " `dew_mini` double DEFAULT 0 , " &
            " `TStamp_dew_mini` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_dew_mini` bigint(20) DEFAULT 0 , " &
            " `dew_maxi` double DEFAULT 0 , " &
            " `TStamp_dew_maxi` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_dew_maxi` bigint(20) DEFAULT 0 , " &
            " `bar_mini` double DEFAULT 0 , " &
            " `TStamp_bar_mini` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_bar_mini` bigint(20) DEFAULT 0 , " &
            " `bar_maxi` double DEFAULT 0 , " &
            " `TStamp_bar_maxi` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_bar_maxi` bigint(20) DEFAULT 0 , " &
            " `Gust_maxi` double DEFAULT 0 , " &
            " `TStamp_Gust_maxi` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_Gust_maxi` bigint(20) DEFAULT 0 , " &
            " `UV_maxi` double DEFAULT 0 , " &
            " `TStamp_UV_maxi` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_UV_maxi` bigint(20) DEFAULT 0 , " &
            " `SolarRad_maxi` double DEFAULT 0 , " &
            " `TStamp_SolarRad_maxi` bigint(20) DEFAULT 0 , " &
            " `recdateTZ_SolarRad_maxi` bigint(20) DEFAULT 0 , " &
            " `Rain_jour` double DEFAULT 0 , " &
            " `t_out_moy` double DEFAULT 0 , " &
            " `h_out_moy` double DEFAULT 0 , " &
            " `dew_moy` double DEFAULT 0 , " &
            " `UV_moy` double DEFAULT 0 , " &
            " `bar_moy` double DEFAULT 0 , " &
            " `vent_moy` double DEFAULT 0 , " &
            " `UV_Dose_jour` double DEFAULT 0 , " &
            " `solarrad_moy` double DEFAULT 0 , " &
            " `daily_energy` double DEFAULT  0 , " &
            " `ET_jour` double DEFAULT 0 , " &
            " `DegdayHeat_Jour` double DEFAULT 0 , " &
            " `DegdayCool_Jour` double DEFAULT 0 , " &
            " `WindRun_Jour` double DEFAULT 0, " &
            " " & vbCrLf &
            "    CONSTRAINT minimaxi_pkey PRIMARY KEY (Tstamp)," & vbCrLf &
            "    KEY `ix_A` (`annee`), KEY `ix_M` (`mois`), KEY `ix_J` (`jour`) ) ENGINE=InnoDB Default CHARSET=latin1;"

        Try
            db = DBase.Encode(db)
            cmd = New Odbc.OdbcCommand(db, db_D)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Called from RestoreBackup, so this box is raised from Bgw1's worker thread.
            MsgBox("La table minimaxi  n'a pas pu être créée !!!" & vbCr & ex.ToString, MsgBoxStyle.Critical, "Erreur critique")
            log.Log(Now.ToString & "La table minimaxi  n'a pas pu être créée !!!" & vbCr & ex.ToString)
            Return False
        End Try
    End Function

    Public WithEvents Bgw1 As New BackgroundWorker
    ''' <summary>
    ''' Runs on a thread-pool thread. A failed dump throws from CreateBackup, so RestoreBackup does
    ''' not run, and the exception arrives as e.Error.
    ''' </summary>
    Public Sub Bgw1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Bgw1.DoWork

        CreateBackup()
        RestoreBackup()
    End Sub
    ''' <summary>
    ''' Restarts CopieDB.Timer1 before setting fin_2. Like the data worker, this runs on the
    ''' window's thread, and when DoWork threw it shows the failure and stops the chain.
    ''' </summary>
    Public Sub Bgw1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Bgw1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            CopieDB.MaJ_Statut("Échec du chargement initial de la table minimaxi, voir les logs", Color.Red)
            Exit Sub
        End If
        CopieDB.Timer1.Start()
        fin_2 = True
        ' Lets the window repaint and handle pending messages before the next table starts.
        Application.DoEvents()
        ' Lance le programme demande
        CopieDB.NouvelleTable("alldata")
    End Sub

    ''' <summary>
    ''' Dumps the Minimaxi table into I_Repert\minimaxi.sql. A failed delete is ignored because the
    ''' writer overwrites the file. A failed dump is logged and thrown once the file is closed.
    ''' </summary>
    Private Sub CreateBackup()
        Dim FichierSQL As String

        ' The doubled backslash is literal in Visual Basic, and Windows reads it as one separator.
        FichierSQL = I_Repert & "\\minimaxi.sql"

        Try
            If My.Computer.FileSystem.FileExists(FichierSQL) Then My.Computer.FileSystem.DeleteFile(FichierSQL, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        Catch ex As Exception
            ff = "a"
        End Try


        ' The file is truncated here before the dump runs, so a failed dump leaves a short or
        ' empty file.
        OutputStream1 = New StreamWriter(FichierSQL, False, System.Text.Encoding.UTF8)

        Dim cmd As String
        cmd = I_MyRep & "\\mysqldump.exe"
        Dim startInfo As New ProcessStartInfo(cmd)

        ' The packet limit here is 1G, against 4M for the data dump.
        ' The password goes in the environment, as for the data dump.
        startInfo.Arguments =
            "--no-defaults --comments=False --default-character-set=utf8 --max_allowed_packet=1G --host=" & QuoteArg(L_host) & " --extended-insert=true --user=" & QuoteArg(L_user) & " --quote-names=FALSE --create-options=FALSE --port=" & L_port & " " & QuoteArg(L_db) & " Minimaxi"
        startInfo.EnvironmentVariables("MYSQL_PWD") = L_pw

        startInfo.WindowStyle = ProcessWindowStyle.Minimized
        startInfo.FileName = cmd
        startInfo.RedirectStandardError = True
        startInfo.RedirectStandardInput = False
        startInfo.RedirectStandardOutput = True
        startInfo.UseShellExecute = False
        ' UseShellExecute False is what allows the redirection and the MYSQL_PWD environment
        ' entry.
        startInfo.CreateNoWindow = True

        startInfo.ErrorDialog = False
        Dim proc As New Process
        Dim erreur As Exception = Nothing

        Try

            proc.StartInfo = startInfo
            ' Attached before BeginOutputReadLine, so no output line is missed.
            AddHandler proc.OutputDataReceived, AddressOf OnDataReceived1

            proc.Start()
            proc.BeginOutputReadLine()
            ' Without a timeout, this also waits for the end of the asynchronous output, so the
            ' writer holds every line before the flush below.
            proc.WaitForExit()
            ' Standard error is read only after exit, to give a non-zero exit code its message.
            If proc.ExitCode <> 0 Then Throw New Exception(proc.StandardError.ReadToEnd())
        Catch ex As Exception
            log.Log("Erreur chargement initial minimaxi !!!" & vbCr & ex.ToString)
            ff = "a"
            ' Saved so the writer and the process are closed before the rethrow below.
            erreur = ex
        End Try

        OutputStream1.Flush()
        OutputStream1.Close()
        proc.Close()
        If erreur IsNot Nothing Then Throw erreur
    End Sub
    ''' <summary>
    ''' Same per-line handling as the data module: Nothing marks the end of output, and each line is
    ''' re-read from Encoding.Default bytes as UTF-8 before it is written.
    ''' </summary>
    Private Sub OnDataReceived1(ByVal Sender As Object, ByVal e As DataReceivedEventArgs)
        Dim S As String
        If Not e.Data Is Nothing Then
            S = e.Data

            Dim b1 As Byte() = Encoding.Default.GetBytes(S)
            S = Encoding.UTF8.GetString(b1)

            OutputStream1.WriteLine(S)
        End If
    End Sub
    ''' <summary>
    ''' There is no DROP here. An existing minimaxi keeps its rows, and any imported INSERT with a
    ''' tstamp already present fails on the primary key and is logged and skipped by the
    ''' per-statement Catch. The primary key and the date indexes come from Create_MiniMaxi.
    ''' </summary>
    Private Sub RestoreBackup()
        Dim datafile As String = I_Repert & "\\minimaxi.sql"
        Dim s As StreamReader
        s = New StreamReader(datafile)
        Dim fichiersql As String = s.ReadToEnd()

        Dim Separate As String() = New String() {"INSERT"}
        ' The ordinal split on upper-case "INSERT" gives the text before the first INSERT as piece
        ' 0, which the loop skips. Nblignes is therefore the number of INSERT statements, and 0
        ' loads nothing.
        Dim Lignes = fichiersql.Split(Separate, StringSplitOptions.None)
        Dim Nblignes As Integer = UBound(Lignes)
        Try
            D_Connexion_DB()

            ' Creates the table only when it is absent, and an existing table keeps its layout.
            If Not Create_MiniMaxi() Then Throw New Exception("Create_MiniMaxi")

            ' Other sessions are kept out of minimaxi until UNLOCK TABLES below.
            Dim cmdSQl As String = "LOCK TABLES minimaxi WRITE;"
            cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
            cmd.ExecuteNonQuery()

            Dim i As Integer
            Dim P As Integer
            For i = 1 To Nblignes
                Try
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
                    log.Log("Erreur chargement initial minimaxi !!!" & vbCr & ex.ToString)
                End Try
                ' Forces a full collection after each statement, whatever the outcome of that
                ' statement.
                GC.Collect()
            Next

            cmdSQl = "UNLOCK TABLES;"
            cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
            cmd.ExecuteNonQuery()

            ' Adds a combined index on annee, mois and jour on top of the single-column ones from
            ' Create_MiniMaxi, built after the rows are in.
            cmdSQl = "CREATE INDEX ix_AMJ ON minimaxi (annee, mois, jour) ;"
            cmd = New Odbc.OdbcCommand(cmdSQl, db_D)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            log.Log("Erreur chargement initial minimaxi !!!" & vbCr & ex.ToString)
            ' Rethrows with the stack trace intact, so Bgw1_RunWorkerCompleted sees the failure as
            ' e.Error.
            Throw
        Finally
            ' The reader and the connection are closed whether or not the import failed.
            s.Close()
            D_DéConnexion_DB()
        End Try
    End Sub
End Module

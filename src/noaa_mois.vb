' Rebuilds the noaa_mois table from a fresh mysqldump of it in the background, along the same path
' as noaa_jour but with its own worker, dump stream and handlers. Bgw1_DoWork reports 0.
' CreateBackup then writes mysqldump's output through OnDataReceived1 into noaa_mois.sql under
' I_Repert. RestoreBackup reads that file back, recreates the table through Create_NOAA_Mois and
' replays each INSERT block on db_D under a write lock. A success sets fin_5 and the status text;
' a failure in either step is rethrown and ends in a red message on CopieDB. No further table is
' started from here.
Option Compare Text
Imports System.IO
Imports System.Data.Odbc


Public Module Noaa_mois

    ''' <summary>
    ''' Module-level and distinct from the noaa_jour field of the same name. CreateBackup opens it,
    ''' OnDataReceived1 writes to it from a thread-pool thread, and it is closed only after the
    ''' process has exited.
    ''' </summary>
    Private OutputStream1 As StreamWriter
    Private InputStream1 As StreamReader
    Private OutputStream2 As StreamWriter
    Private InputStream2 As StreamReader


    ''' <summary>
    ''' Needs db_D open. On failure it shows and logs the error and returns False rather than
    ''' throwing, and RestoreBackup turns that False into an exception.
    ''' </summary>
    Public Function Create_NOAA_Mois() As Boolean

        Dim Sql As String

        ' The key on Annee and Mois allows one row per month. J_Max_Pluie, J_Max_Rafale and
        ' dir_dom are NOT NULL with no default, so every restored row has to carry them.
        ' DOUBLE(4,1) caps values at 999.9 in magnitude.
        Sql = " CREATE TABLE `noaa_mois` (
  `Tstamp` bigint(20) NOT NULL,
  `Annee` varchar(4) NOT NULL,
  `Mois` varchar(2) NOT NULL,
  `Pluie` double(4,1) DEFAULT '0.0',
  `J_Max_Pluie` varchar(2) NOT NULL,
  `Vent` double(4,1) DEFAULT '0.0',
  `Max_Rafale` double(4,1) DEFAULT '0.0',
  `J_Max_Rafale` varchar(2) NOT NULL,
  `dir_dom` varchar(3) NOT NULL,
  `Moy_tmax` double(4,1) DEFAULT '0.0',
  `Moy_tmin` double(4,1) DEFAULT '0.0',
  `Moy_T` double(4,1) DEFAULT '0.0',
  `Max_T` double(4,1) DEFAULT '0.0',
  `J_Max_T` varchar(2) DEFAULT NULL,
  `Min_T` double(4,1) DEFAULT '0.0',
  `J_Min_T` varchar(2) DEFAULT NULL,
  `N` double(4,0) DEFAULT '0',
  `NNE` double(4,0) DEFAULT '0',
  `NE` double(4,0) DEFAULT '0',
  `ENE` double(4,0) DEFAULT '0',
  `E` double(4,0) DEFAULT '0',
  `ESE` double(4,0) DEFAULT '0',
  `SE` double(4,0) DEFAULT '0',
  `SSE` double(4,0) DEFAULT '0',
  `S` double(4,0) DEFAULT '0',
  `SSO` double(4,0) DEFAULT '0',
  `SO` double(4,0) DEFAULT '0',
  `OSO` double(4,0) DEFAULT '0',
  `O` double(4,0) DEFAULT '0',
  `ONO` double(4,0) DEFAULT '0',
  `NO` double(4,0) DEFAULT '0',
  `NNO` double(4,0) DEFAULT '0',
  `T0` int(11) DEFAULT '0',
  `T20` int(11) DEFAULT '0',
  `T30` int(11) DEFAULT '0',
  `T35` int(11) DEFAULT '0',
  `Tm5` int(11) DEFAULT '0',
  `Tm0` int(11) DEFAULT '0',
  `PJour` int(11) DEFAULT '0',
  `Pplus10` int(11) DEFAULT '0',
  `P1` int(11) DEFAULT '0',
  `Pluie_m1` int(11) DEFAULT '0',
  `P5` int(11) DEFAULT '0',
  `P10` int(11) DEFAULT '0',
  `V36` int(11) DEFAULT '0',
  `V50` int(11) DEFAULT '0',
  `UV_dose` double(5,1) DEFAULT '0.0',
  `Rad_moy_m2_heure` double(5,1) DEFAULT '0.0',
  `Max_pluie` double(5,1) DEFAULT '0.0',
  `amplitude_max` double(5,1) DEFAULT '0.0',
  `j_amplitude_max` int(11) DEFAULT NULL,
  `amplitude_min` double(5,1) DEFAULT '0.0',
  `j_amplitude_min` int(11) DEFAULT NULL,
  `vent_max` double(5,1) DEFAULT '0.0',
  `j_vent_max` int(11) DEFAULT NULL,
  `energie_mois_w_m2` double(7,0) DEFAULT '0',
  `UV_Max` double(5,1) DEFAULT '0.0',
  `j_UV` varchar(5) DEFAULT '0',
  `Solar_max` double(5,1) DEFAULT '0.0',
  `j_Solar` varchar(5) DEFAULT '0',
  PRIMARY KEY (`Annee`,`Mois`)
) ENGINE=InnoDB DEFAULT CHARSET=latin1;"

        Try
            Sql = Encode(Sql)
            cmd = New OdbcCommand(Sql, db_D)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' When this is called from RestoreBackup, it runs on the worker thread.
            MsgBox("La table NOAA_Mois  n'a pas pu être créée !!!" & vbCr & ex.ToString, vbCritical, "Erreur critique")
            log.Log(Now.ToString & "La table NOAA_Mois  n'a pas pu être créée !!!" & vbCr & ex.ToString)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' A separate BackgroundWorker from the Bgw1 in noaa_jour. WorkerReportsProgress must be True
    ''' for ReportProgress to be allowed.
    ''' </summary>
    Public WithEvents Bgw1 As New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}

    ''' <summary>
    ''' RestoreBackup reads the file CreateBackup writes, so the two calls must stay in this order.
    ''' The LED is set by Bgw1_ProgressChanged, on the window's thread.
    ''' </summary>
    Public Sub Bgw1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Bgw1.DoWork

        ' This is the only progress report, so the LED turns red once, at the start.
        Bgw1.ReportProgress(0)

        CreateBackup()
        ' Not reached when CreateBackup throws.
        RestoreBackup()

    End Sub

    ''' <summary>
    ''' Runs on the window's thread for every report. DoEvents lets the new LED image paint at once.
    ''' </summary>
    Public Sub Bgw1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Bgw1.ProgressChanged
        CopieDB.PB2.Image = My.Resources.led_rouge
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Unlike noaa_jour, this only sets the end flag and status text. When the dump or the restore
    ''' failed, it shows the failure instead, and fin_5 stays False.
    ''' </summary>
    Public Sub Bgw1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Bgw1.RunWorkerCompleted
        ' e.Error is the exception rethrown by CreateBackup or RestoreBackup.
        If e.Error IsNot Nothing Then
            CopieDB.MaJ_Statut("Échec du chargement initial de la table noaa_mois, voir les logs", Color.Red)
            Exit Sub
        End If

        ' Set only when the load ended without e.Error.
        fin_5 = True
        Statut_Text = "Chargement initial terminé"

    End Sub

    Private Sub CreateBackup()

        Dim pathFileDump As String
        Dim pathCmd As String

        ' Visual Basic strings have no escapes, so the path has two backslashes, which Windows
        ' reads as one separator.
        pathFileDump = I_Repert & "\\noaa_mois.sql"

        Try

            ' A failed delete only sets ff. The writer below truncates the file anyway, because
            ' append is False.
            If My.Computer.FileSystem.FileExists(pathFileDump) Then
                My.Computer.FileSystem.DeleteFile(pathFileDump, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
            End If
        Catch ex As Exception
            ff = "a"
        End Try

        ' Encoding.UTF8 starts the file with a byte order mark, which the StreamReader in
        ' RestoreBackup recognises and drops.
        OutputStream1 = New StreamWriter(pathFileDump, False, System.Text.Encoding.UTF8)

        pathCmd = I_MyRep & "\\mysqldump.exe"

        Dim startInfo As New ProcessStartInfo(pathCmd)

        ' Extended inserts give one statement per block of rows. The restore relies on that when
        ' it splits on INSERT.
        ' The password goes in the environment, as for the data dump.
        startInfo.Arguments = "--no-defaults --comments=False --default-character-set=utf8 --max_allowed_packet=1G --host=" & QuoteArg(L_host) & " --extended-insert=true --user=" & QuoteArg(L_user) & _
              " --quote-names=FALSE --create-options=FALSE --port=" & L_port & " " & QuoteArg(L_db) & " noaa_mois"
        startInfo.EnvironmentVariables("MYSQL_PWD") = L_pw
        startInfo.WindowStyle = ProcessWindowStyle.Minimized
        startInfo.FileName = pathCmd
        ' Output is read line by line while mysqldump runs, and errors only after it exits.
        ' UseShellExecute False is needed for these redirections and for EnvironmentVariables.
        startInfo.RedirectStandardError = True
        startInfo.RedirectStandardInput = False
        startInfo.RedirectStandardOutput = True
        startInfo.UseShellExecute = False
        startInfo.CreateNoWindow = True
        startInfo.ErrorDialog = False

        Dim DumpProcess As New Process()
        Dim erreur As Exception = Nothing

        Try
            DumpProcess.StartInfo = startInfo
            ' Attached before Start and BeginOutputReadLine, so no early line is missed.
            AddHandler DumpProcess.OutputDataReceived, AddressOf OnDataReceived1

            DumpProcess.Start()
            DumpProcess.BeginOutputReadLine()

            DumpProcess.WaitForExit()
            ' WaitForExit with no timeout also waits for the last OutputDataReceived call, so the
            ' file is complete at this point. A non-zero exit becomes an exception holding
            ' mysqldump's error text.
            If DumpProcess.ExitCode <> 0 Then Throw New Exception(DumpProcess.StandardError.ReadToEnd())

        Catch ex As Exception
            log.Log("Erreur chargement initial noaa_mois !!!" & vbCr & ex.ToString)
            ff = "a"
            erreur = ex
        End Try
        ' Runs even when the start failed; the error is thrown once the file is closed, so
        ' RestoreBackup does not run.
        OutputStream1.Flush()
        OutputStream1.Close()
        DumpProcess.Close()
        If erreur IsNot Nothing Then Throw erreur

    End Sub
    ''' <summary>
    ''' Called once per line, with e.Data set to Nothing at the end. Each line is encoded with
    ''' Encoding.Default and decoded as UTF-8. Under code page 1252, an ASCII line is unchanged and
    ''' the pair of characters for the bytes C3 A9 turns into é.
    ''' </summary>
    Private Sub OnDataReceived1(ByVal Sender As Object, ByVal e As DataReceivedEventArgs)
        If Not e.Data Is Nothing Then
            Dim myNewLine As String = e.Data
            Dim myNewByte As Byte() = Text.Encoding.Default.GetBytes(myNewLine)
            myNewLine = Text.Encoding.UTF8.GetString(myNewByte)
            OutputStream1.WriteLine(myNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole dump into one string and cuts it on INSERT. aText(0) is the dump's header
    ''' and table definition; it is never sent, because the loop starts at 1 and the table comes
    ''' from Create_NOAA_Mois.
    ''' </summary>
    Private Sub RestoreBackup()
        Dim myFile As String
        Dim myText As String
        Dim aText As String()

        ' on traite noaa_mois

        myFile = I_Repert & "\\noaa_mois.sql"
        Dim ReadStream As New StreamReader(myFile)

        myText = ReadStream.ReadToEnd()   ' on lit le fichier
        Dim sep As String() = {"INSERT"}
        aText = myText.Split(sep, StringSplitOptions.None)  ' aText contient les bloc d'insert 

        Try
            Try ' en cas d'erreur dans update

                ' An already open db_D is reused, but the Finally closes it either way.
                If db_D.State = ConnectionState.Closed Then
                    D_Connexion_DB()
                End If

                Dim Sql As String = "DROP TABLE IF EXISTS noaa_mois;"
                cmd = New OdbcCommand(Sql, db_D)
                cmd.ExecuteNonQuery()

                ' The False return becomes an exception, so the load stops before any insert.
                If Not Create_NOAA_Mois() Then Throw New Exception("Create_NOAA_Mois")

                ' Keeps other sessions off the table until the UNLOCK TABLES below.
                Sql = "LOCK TABLES noaa_mois WRITE;"
                cmd = New OdbcCommand(Sql, db_D)
                cmd.ExecuteNonQuery()

                ' Autocommit is off and each block is committed alone, so one failing block does
                ' not undo the others. A failing block is logged.
                For j = 1 To UBound(aText)
                    Try
                        ' Sent before every block, so each INSERT runs in a transaction that the
                        ' following COMMIT ends.
                        Sql = "SET autocommit=0;"
                        cmd = New OdbcCommand(Sql, db_D)
                        cmd.ExecuteNonQuery()

                        ' Split removed the word INSERT, so it is put back before the block is
                        ' sent.
                        Sql = "INSERT " & aText(j)

                        ' InStr counts from 1, hence pos - 1. The cut removes the mysqldump
                        ' comments that follow the rows.
                        Dim pos As Integer = InStr(Sql, "/*")
                        If pos > 0 Then
                            Sql = Sql.Substring(0, pos - 1)
                        End If

                        cmd = New OdbcCommand(Sql, db_D)
                        cmd.ExecuteNonQuery()

                        Sql = "COMMIT;"
                        cmd = New OdbcCommand(Sql, db_D)
                        cmd.ExecuteNonQuery()

                    Catch ex As Exception
                        log.Log("Erreur chargement initial noaa_mois !!!" & vbCr & ex.ToString)
                    End Try
                    ' Forces a collection after each block, whether or not the block succeeded.
                    GC.Collect()
                Next

                ' In MySQL this also commits any transaction still open.
                Sql = "UNLOCK TABLES;"
                cmd = New OdbcCommand(Sql, db_D)
                cmd.ExecuteNonQuery()

                ' The primary key comes from Create_NOAA_Mois.
                Sql = "CREATE INDEX ix_AM ON noaa_mois (annee, mois) ;"
                cmd = New OdbcCommand(Sql, db_D)
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                log.Log("Erreur chargement initial noaa_mois !!!" & vbCr & ex.ToString)
                ' Rethrown after logging, so RunWorkerCompleted receives it as e.Error.
                Throw
            End Try

        Finally
            ReadStream.Close()
            ' Runs whether the load succeeded or threw, closing the file and db_D.
            D_DéConnexion_DB()
        End Try

    End Sub


End Module

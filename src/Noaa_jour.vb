' Rebuilds the noaa_jour table from a fresh mysqldump of that table, as a background job driven by
' Bgw1. DoWork calls CreateBackup, which runs mysqldump against L_host and L_db and streams its
' output line by line into noaa_jour.sql under I_Repert, through OnDataReceived1 and the module
' field OutputStream1. RestoreBackup then reads that file, drops and recreates the table through
' Create_NOAAjour on db_D, and replays each INSERT block under a write lock. Progress and
' completion events update the CopieDB window. A successful run sets fin_4 and hands over to
' noaa_mois; a failure in either step is rethrown and reaches RunWorkerCompleted as e.Error.
Option Compare Text
Imports System.IO
Imports System.Data.Odbc


Public Module noaa_jour
    Private Delegate Sub MyLed(image As Bitmap)
    Private Delegate Sub dUpdt(mytext As String)
    ''' <summary>
    ''' Opened by CreateBackup and written by OnDataReceived1 on a thread-pool thread. WaitForExit
    ''' without a timeout also waits for the asynchronous output to end, so no line is written after
    ''' CreateBackup closes it.
    ''' </summary>
    Private OutputStream1 As StreamWriter
    Private InputStream1 As StreamReader
    Private OutputStream2 As StreamWriter
    Private InputStream2 As StreamReader
    Private m_icon As MyLed

    ''' <summary>
    ''' Runs the CREATE TABLE on db_D, which must already be open, and returns False instead of
    ''' throwing; RestoreBackup turns that False into an exception. With the key on Annee, Mois and
    ''' Jour, a dump holding the same day twice makes the whole multi-row INSERT block that carries
    ''' the second copy fail.
    ''' </summary>
    Private Function Create_NOAAjour() As Boolean

        Dim Sql As String

        ' REAL(4,1) holds four digits with one decimal, so values up to 999.9 in magnitude. The
        ' sixteen compass-point columns, from N to NNO, use REAL(4,0).
        Sql = "CREATE TABLE  noaa_jour  ( Tstamp bigint not null, Annee VARCHAR(4) NOT NULL, Mois VARCHAR(2) NOT NULL, Jour VARCHAR(2) NOT NULL, AMJ char(8) not null, " _
                & " Lever_jour  varchar(5) NOT NULL, coucher_jour varchar(5) NOT NULL,  duree_jour_minutes double,  soleil_jour_minutes double DEFAULT NULL, jour_ensoleille double DEFAULT 0, vent_dom VARCHAR(3) Not NULL ," _
                & " Pluie  REAL(4,1) DEFAULT 0, Max_Rafale  REAL(4,1)  DEFAULT 0, H_Rafale VARCHAR(5)   DEFAULT 0, Vent_Moy  REAL(4,1) DEFAULT 0, " _
                & "Moy_T REAL(4,1) DEFAULT 0, Max_T REAL(4,1) DEFAULT 0, H_Max_T varchar(5) DEFAULT 0, Min_T REAL(4,1) DEFAULT 0, H_Min_T varchar(5) DEFAULT 0," _
                & "N real(4,0) default 0,NNE real(4,0) default 0,NE real(4,0) default 0,ENE real(4,0) default 0,E real(4,0) default 0,ESE real(4,0) default 0," _
                & "SE real(4,0) default 0,SSE real(4,0) default 0,S real(4,0) default 0,SSO real(4,0) default 0,SO real(4,0) default 0,OSO real(4,0) default 0," _
                & "O real(4,0) default 0,ONO real(4,0) default 0,NO real(4,0) default 0,NNO real(4,0) default 0, UV_dose REAL(5,1) DEFAULT 0, " _
                & "UV_Max REAL(5,1) DEFAULT 0, UV_Moy REAL(5,1) DEFAULT 0, Solaravg_jour REAL(5,1) DEFAULT 0, energie_jour REAL(5,1) DEFAULT 0, amplitude REAL(5,1) DEFAULT 0, " _
                & " H_UV VARCHAR(5)   DEFAULT 0, Max_Solar  REAL(5,1)  DEFAULT 0, H_Solar VARCHAR(5)   DEFAULT 0," _
                & " PRIMARY KEY (Annee, mois, jour) ) " _
                & "ENGINE=Innodb DEFAULT CHARSET=latin1 "

        Try
            Sql = Encode(Sql)
            cmd = New OdbcCommand(Sql, db_D)
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ' When this is called from RestoreBackup, the box is shown from the worker thread
            ' inside DoWork.
            MsgBox("La table NOAA_jour  n'a pas pu être créée !!!" & vbCr & ex.ToString, vbCritical, "Erreur critique")
            log.Log(Now.ToString & "La table NOAA_Jour  n'a pas pu être créée !!!" & vbCr & ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to this worker. WorkerReportsProgress must be
    ''' True, or ReportProgress throws InvalidOperationException.
    ''' </summary>
    Public WithEvents Bgw1 As New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}

    ''' <summary>
    ''' The order matters because RestoreBackup reads the file that CreateBackup has just written.
    ''' The window is changed by Bgw1_ProgressChanged, on the window's thread.
    ''' </summary>
    Sub Bgw1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Bgw1.DoWork
        ' A value of 0 makes Bgw1_ProgressChanged turn the LED red.
        Bgw1.ReportProgress(0)

        CreateBackup()   ' on sauvegarde noaa_jour.sql

        ' Any non-zero value makes Bgw1_ProgressChanged write the status text instead of changing
        ' the LED.
        Bgw1.ReportProgress(50)

        RestoreBackup()

    End Sub

    ''' <summary>
    ''' Raised on the window's thread, so it may touch CopieDB controls. Only the values 0 and 50
    ''' are reported.
    ''' </summary>
    Sub Bgw1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Bgw1.ProgressChanged
        If e.ProgressPercentage = 0 Then
            CopieDB.PB2.Image = My.Resources.led_rouge
        Else
            CopieDB.Statut.Text = "essai"
        End If
    End Sub

    ''' <summary>
    ''' Raised on the window's thread once DoWork returns. When the dump or the restore failed, it
    ''' shows the failure, and fin_4 stays False.
    ''' </summary>
    Sub Bgw1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Bgw1.RunWorkerCompleted
        ' e.Error holds the exception rethrown by CreateBackup or RestoreBackup.
        If e.Error IsNot Nothing Then
            CopieDB.MaJ_Statut("Échec du chargement initial de la table noaa_jour, voir les logs", Color.Red)
            Exit Sub
        End If

        CopieDB.PB2.Image = My.Resources.led_vert

        CopieDB.Timer1.Start()
        ' fin_4 is set only on this success path.
        fin_4 = True

        ' Lets pending window messages, such as the repaint of the green LED, run before the next
        ' table is started.
        Application.DoEvents()

        ' Chains the load on to the next table, noaa_mois.
        CopieDB.NouvelleTable("noaa_mois")
    End Sub

    Private Sub CreateBackup()

        Dim pathFileDump As String
        Dim pathCmd As String

        ' Visual Basic strings have no escapes, so the path carries two backslashes, which Windows
        ' treats as one separator.
        pathFileDump = I_Repert & "\\noaa_jour.sql"

        Try

            ' A failed delete is swallowed and only sets ff. The StreamWriter below opens with
            ' append False and truncates the file anyway.
            If My.Computer.FileSystem.FileExists(pathFileDump) Then
                My.Computer.FileSystem.DeleteFile(pathFileDump, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
            End If
        Catch ex As Exception
            ff = "a"
        End Try

        ' Encoding.UTF8 writes a byte order mark first, which the StreamReader in RestoreBackup
        ' detects and drops.
        OutputStream1 = New StreamWriter(pathFileDump, False, System.Text.Encoding.UTF8)

        pathCmd = I_MyRep & "\\mysqldump.exe"

        Dim startInfo As New ProcessStartInfo(pathCmd)

        ' Extended inserts put many rows in one INSERT, so the restore sends one statement per
        ' block.
        ' The password goes in the environment, as for the data dump.
        startInfo.Arguments = "--no-defaults --comments=False --default-character-set=utf8 --max_allowed_packet=1G --host=" & QuoteArg(L_host) & " --extended-insert=true --user=" & QuoteArg(L_user) & _
              " --quote-names=FALSE --create-options=FALSE --port=" & L_port & " " & QuoteArg(L_db) & " noaa_jour"
        startInfo.EnvironmentVariables("MYSQL_PWD") = L_pw
        startInfo.WindowStyle = ProcessWindowStyle.Minimized
        startInfo.FileName = pathCmd
        ' Standard output is read asynchronously while the process runs, and standard error only
        ' after it has exited. UseShellExecute False is required for both redirections and for the
        ' environment variable.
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
            ' The handler is attached before BeginOutputReadLine, so no early line is lost.
            AddHandler DumpProcess.OutputDataReceived, AddressOf OnDataReceived1

            DumpProcess.Start()
            DumpProcess.BeginOutputReadLine()

            DumpProcess.WaitForExit()
            ' A non-zero exit code becomes an exception that carries mysqldump's error text.
            If DumpProcess.ExitCode <> 0 Then Throw New Exception(DumpProcess.StandardError.ReadToEnd())

        Catch ex As Exception
            log.Log("Erreur chargement initial noaa_jour !!!" & vbCr & ex.ToString)
            ff = "a"
            erreur = ex
        End Try
        ' Reached even if mysqldump could not start; the error is thrown once the file is closed, so
        ' RestoreBackup does not run.
        OutputStream1.Flush()
        OutputStream1.Close()
        ' Frees the Process object's resources; by now the process has exited or never started.
        DumpProcess.Close()
        If erreur IsNot Nothing Then Throw erreur

    End Sub
    ''' <summary>
    ''' Runs once per output line. The final call carries Nothing in e.Data to mark the end of the
    ''' stream, and nothing is written for it. Each line is turned into bytes with Encoding.Default
    ''' and read back as UTF-8. Under code page 1252, the two characters shown for the UTF-8 bytes
    ''' C3 A9 become those bytes again and decode to é, while ASCII-only lines come out unchanged.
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
    ''' Holds the whole dump in memory. Split cuts on every INSERT and removes the word itself, so
    ''' aText(0) holds everything before the first INSERT, including the dump's own table
    ''' definition. That piece is never run; the table comes from Create_NOAAjour instead.
    ''' </summary>
    Private Sub RestoreBackup()
        Dim myFile As String
        Dim myText As String
        Dim aText As String()

        ' on traite noaa_jour

        myFile = I_Repert & "\\noaa_jour.sql"
        Dim ReadStream As New StreamReader(myFile)

        myText = ReadStream.ReadToEnd()   ' on lit le fichier
        Dim sep As String() = {"INSERT"}
        aText = myText.Split(sep, StringSplitOptions.None)  ' aText contient les bloc d'insert 

        Try
            Try ' en cas d'erreur dans update                 

                D_Connexion_DB()

                Dim Sql As String = "DROP TABLE IF EXISTS noaa_jour;"
                cmd = New OdbcCommand(Sql, db_D)
                cmd.ExecuteNonQuery()

                ' The False return becomes an exception, so the outer handler logs it and it
                ' reaches RunWorkerCompleted.
                If Not Create_NOAAjour() Then Throw New Exception("Create_NOAAjour")

                ' Holds the table for this session until UNLOCK TABLES, so other sessions cannot
                ' use it while the rows are loaded.
                Sql = "LOCK TABLES noaa_jour WRITE;"
                cmd = New OdbcCommand(Sql, db_D)
                cmd.ExecuteNonQuery()

                ' Each block is committed on its own. A failing block is logged and skipped and the
                ' earlier blocks stay.
                For j = 1 To UBound(aText)
                    Try
                        Sql = "SET autocommit=0;"
                        cmd = New OdbcCommand(Sql, db_D)
                        cmd.ExecuteNonQuery()

                        ' Puts back the word that Split removed, so the block reads as a full
                        ' INSERT statement again.
                        Sql = "INSERT " & aText(j)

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
                        log.Log("Erreur chargement initial noaa_jour !!!" & vbCr & ex.ToString)
                    End Try
                    ' Forces a collection after every block, whether or not the block succeeded.
                    GC.Collect()
                Next

                ' In MySQL, UNLOCK TABLES also commits any transaction still open.
                Sql = "UNLOCK TABLES;"
                cmd = New OdbcCommand(Sql, db_D)
                cmd.ExecuteNonQuery()

                ' The primary key comes from Create_NOAAjour.
                Sql = "CREATE INDEX ix_AMJ ON noaa_jour (amj) ;"
                cmd = New OdbcCommand(Sql, db_D)
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                log.Log("Erreur chargement initial noaa_jour !!!" & vbCr & ex.ToString)
                ' Rethrown after logging, so DoWork fails and RunWorkerCompleted shows the
                ' failure.
                Throw
            End Try

        Finally
            ReadStream.Close()
            ' The Finally closes the file and the connection whether the load succeeded or threw.
            D_DéConnexion_DB()
        End Try
    End Sub

End Module

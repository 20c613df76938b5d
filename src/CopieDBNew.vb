' Runs the copy between a local and a remote database from a Windows form: folder pickers and
' checkboxes fill settings, and Lance starts the monitoring sequence. Lance calls NouvelleTable
' for five tables in turn (L_table, minimaxi, alldata, noaa_jour, noaa_mois). Each call checks the
' remote catalogue with D_TableExists. It then either marks the table ready through
' GlobalVariables.fin_1 to fin_5 and reads its newest rows with a Get_last_* method, or starts
' that table's background worker for an initial copy. Lance turns the LED green, starts Timer1 and
' runs Transfert only when all five flags are True; Timer1 then counts down from xInit, and
' Secheure shows the countdown and calls Transfert again when it reads 2. The methods share the
' connections db_L and db_D, the command cmd, the reader Reader and the last-value fields.
Imports System.Data.Odbc


Partial Public Class CopieDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the source folder; each backslash in the chosen path is doubled, so "a\b" becomes
    ''' "a\\b", and that doubled form is both shown and stored in I_Repert.
    ''' </summary>
    Private Sub SelFich_Click(sender As Object, e As EventArgs) Handles SelFich.Click
        FolderBrowserDialog1.Description = "Choisissez votre répertoire"
        If FolderBrowserDialog1.ShowDialog(Me) = DialogResult.OK Then
            NomRep.Text = FolderBrowserDialog1.SelectedPath.Replace("\", "\\")
            I_Repert = NomRep.Text
        End If
    End Sub

    ''' <summary>
    ''' Left empty, so text typed directly into NomRep does not reach I_Repert; only SelFich_Click
    ''' sets it.
    ''' </summary>
    Private Sub NomRep_TextChanged(sender As Object, e As EventArgs) Handles NomRep.TextChanged
    End Sub

    ''' <summary>
    ''' Same as SelFich_Click for the second folder, stored in I_MyRep with backslashes doubled.
    ''' </summary>
    Private Sub SelMy_Click(sender As Object, e As EventArgs) Handles SelMy.Click
        FolderBrowserDialog2.Description = "Choisissez votre répertoire"
        If FolderBrowserDialog2.ShowDialog(Me) = DialogResult.OK Then
            RepMy.Text = FolderBrowserDialog2.SelectedPath.Replace("\", "\\")
            I_MyRep = RepMy.Text
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of RepMy, including the assignment in SelMy_Click, so I_MyRep also
    ''' follows text typed by hand.
    ''' </summary>
    Private Sub RepMy_TextChanged(sender As Object, e As EventArgs) Handles RepMy.TextChanged
        I_MyRep = RepMy.Text
    End Sub
    ''' <summary>
    ''' date2 is the reference time for the countdown in Timer1_Tick. The table checks are chained:
    ''' each stage runs NouvelleTable for the next table only when its own flag is already True, so
    ''' a table still being copied by its worker skips the remaining stages in this call and leaves
    ''' a warning in the status label.
    ''' </summary>
    Public Sub Lance()
        date2 = Now
        log.Log("--Lancement de la surveillance " + Now.ToString("dd/MM/yyyy HH:mm:ss "))
        IsRunning(True)
        MaJ_Statut("Initialisation du chargement ", Color.Orange)
        ' fin_1 is reset before the first check so an earlier run cannot skip the data-table
        ' check; the other flags keep their values.
        GlobalVariables.fin_1 = False
        ' DoEvents lets the form repaint the orange status before the database work that runs on
        ' the UI thread.
        Application.DoEvents()

        Try
            running = True
            ' Settings are saved before any database access, so they persist even if a check below
            ' fails or ends the program.
            Sauve_ini()
            PB2.Image = My.Resources.led_rouge
            ' Sets fin_1 to True if the remote table exists; otherwise starts the initial copy and
            ' returns with fin_1 still False.
            NouvelleTable(L_table)
            If GlobalVariables.fin_1 = True Then
                PB2.Image = My.Resources.led_rouge
                Get_last_data()
                NouvelleTable("minimaxi")
            Else
                MaJ_Statut("Attention, le chargement initial " + vbCr + " de la table data peut être très long, " & vbCr & "Ne pas essayer de faire quoi que ce soit " + vbCr + " tant que la LED est rouge", Color.Red)
                Application.DoEvents()
            End If
            ' fin_2 is True here only if the minimaxi check in the stage above found the table or
            ' its flag was already set.
            If GlobalVariables.fin_2 = True Then
                PB2.Image = My.Resources.led_rouge
                Get_last_minimaxi()
                NouvelleTable("alldata")
            Else
                MaJ_Statut("Attention, le chargement initial " + vbCr + " de la table minimaxi peut être très long, " & vbCr & "Ne pas essayer de faire quoi que ce soit " + vbCr + " tant que la LED est rouge", Color.Red)
                Application.DoEvents()
            End If
            If GlobalVariables.fin_3 = True Then
                PB2.Image = My.Resources.led_rouge
                Get_last_alldata()
                NouvelleTable("noaa_jour")
            Else
                MaJ_Statut("Attention, le chargement initial " + vbCr + " de la table noaa_jour peut être très long, " & vbCr & "Ne pas essayer de faire quoi que ce soit " + vbCr + " tant que la LED est rouge", Color.Red)
                Application.DoEvents()
            End If
            If GlobalVariables.fin_4 = True Then
                PB2.Image = My.Resources.led_rouge
                Get_last_NOAA_J()
                NouvelleTable("noaa_mois")
            Else
                MaJ_Statut("Chargement initial " + vbCr + " de la table data peut être très long, " & vbCr & "Ne pas essayer de faire quoi que ce soit " + vbCr + " tant que la LED est rouge", Color.Red)
                Application.DoEvents()
            End If
            ' fin_5 comes from the noaa_mois check started in the stage above. The last values are
            ' reloaded for every table so that all labels are current before the first transfer.
            If GlobalVariables.fin_1 = True And GlobalVariables.fin_2 = True And GlobalVariables.fin_3 = True And GlobalVariables.fin_4 = True And GlobalVariables.fin_5 = True Then
                Get_last_data()
                Get_last_minimaxi()
                Get_last_alldata()
                Get_last_NOAA_J()
                Get_last_NOAA_M()
                PB2.Image = My.Resources.led_vert
                MonBouton()
                ' Timer1 is started only here, so the countdown and the periodic Transfert calls
                ' in Secheure do not begin while any flag is False.
                Timer1.Start()
                ' x is reset so the first ticks show the full interval.
                x = xInit
                Transfert()
            End If
        Catch ex As Exception
            ' Every error is logged here, and leaves the LED red and the timer stopped.
            log.Log("Lancement." & Now.ToString & vbCr & ex.ToString)
            ff = "a"
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when a copy worker was started and the table's flag was still False right after
    ''' the start. Returns False when the table exists remotely, when the flag was already True, or
    ''' when the name matches no branch. The branches are tested one after another against the name.
    ''' </summary>
    Public Function NouvelleTable(table As String) As Boolean
        If db_D.State = ConnectionState.Closed Then
            D_Connexion_DB()
        End If
        NouvelleTable = False
        ' The data table is matched through the configured L_table name, while the other tables
        ' use fixed names.
        If table = L_table Then
            PB2.Image = My.Resources.led_rouge
            'Vérif s'il y a la table data sur la BDD Distante
            If D_TableExists(table) Then
                GlobalVariables.fin_1 = True
                Get_last_data()
                PB2.Image = My.Resources.led_vert
            Else
                ' RunWorkerAsync returns at once; fin_1 is tested right after the start, and while
                ' it is still False the function leaves with True.
                data.Bgw1.RunWorkerAsync()
                If GlobalVariables.fin_1 = False Then
                    NouvelleTable = True
                    Exit Function
                End If
            End If
        End If
        If table = "minimaxi" Then
            PB2.Image = My.Resources.led_rouge
            'Vérif s'il y a la table minimaxi sur la BDD Distante
            If D_TableExists(table) Then
                Get_last_minimaxi()
                GlobalVariables.fin_2 = True
                PB2.Image = My.Resources.led_vert
            Else
                MaJ_Statut("Attention, le chargement initial " + vbCr + " de la table minimaxi peut être très long, " & vbCr & "Ne pas essayer de faire quoi que ce soit " + vbCr + " tant que la LED est rouge", Color.Red)
                minimaxi.Bgw1.RunWorkerAsync()
                If GlobalVariables.fin_2 = False Then
                    NouvelleTable = True
                    Exit Function
                End If
            End If
        End If
        If table = "alldata" Then
            PB2.Image = My.Resources.led_rouge
            'Vérif s'il y a la table alldata sur la BDD Distante
            If D_TableExists(table) Then
                Get_last_alldata()
                GlobalVariables.fin_3 = True
                PB2.Image = My.Resources.led_vert
            Else
                MaJ_Statut("Attention, le chargement initial " + vbCr + " de la table alldata peut être très long, " & vbCr & "Ne pas essayer de faire quoi que ce soit " + vbCr + " tant que la LED est rouge", Color.Red)
                alldata.Bgw1.RunWorkerAsync()
                If GlobalVariables.fin_3 = False Then
                    NouvelleTable = True
                    Exit Function
                End If
            End If
            ' Runs after both outcomes of the existence check, provided the function did not leave
            ' early.
            Get_last_alldata()
        End If
        If table = "noaa_jour" Then
            PB2.Image = My.Resources.led_rouge
            'Vérif s'il y a la table noaa_jour sur la BDD Distante
            If D_TableExists(table) Then
                Get_last_NOAA_J()
                GlobalVariables.fin_4 = True
                PB2.Image = My.Resources.led_vert
            Else
                MaJ_Statut("Attention, le chargement initial " + vbCr + " des tables NOAA peut être très long, " & vbCr & "Ne pas essayer de faire quoi que ce soit " + vbCr + " tant que la LED est rouge", Color.Red)
                noaa_jour.Bgw1.RunWorkerAsync()
                If GlobalVariables.fin_4 = False Then
                    NouvelleTable = True
                    Exit Function
                End If
            End If
        End If
        If table = "noaa_mois" Then
            PB2.Image = My.Resources.led_rouge
            'Vérif s'il y a la table noaa_mois sur la BDD Distante
            If D_TableExists(table) Then
                Get_last_NOAA_M()
                GlobalVariables.fin_5 = True
                PB2.Image = My.Resources.led_vert
            Else
                ' Last branch, so no Exit Function is needed to skip the later checks.
                Noaa_mois.Bgw1.RunWorkerAsync()
                If GlobalVariables.fin_5 = False Then
                    NouvelleTable = True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Tests the remote connection; the message shows only when D_Connexion_DB returns True, and
    ''' settings are saved either way.
    ''' </summary>
    Private Sub D_Test_Click(sender As Object, e As EventArgs) Handles Dtest.Click
        If D_Connexion_DB() Then
            MsgBox("Connection ok", MsgBoxStyle.Information, "OK")
        End If
        Sauve_ini()
    End Sub
    ''' <summary>
    ''' Returns True when the remote catalogue lists the table under schema D_db. An open remote
    ''' connection is closed and reopened first, so the lookup runs on a fresh connection. It is
    ''' closed again before returning True and before falling through to False from the inner catch.
    ''' </summary>
    Public Function D_TableExists(table As String) As Boolean
        Dim req As String = ""
        Try
            If db_D.State = ConnectionState.Open Then
                D_DéConnexion_DB()
            End If
            If db_D.State = ConnectionState.Closed Then
                D_Connexion_DB()
            End If

            ' This text form is built only for the log and error message; the query that actually
            ' runs uses parameters.
            req = "SELECT TABLE_NAME FROM information_schema.TABLES WHERE table_name='" + table + "' and table_schema = '" + D_db + "';"
            ' ODBC binds ? placeholders by position, so the parameters must be added in the order
            ' table, then schema; their names are ignored.
            cmd = New OdbcCommand("SELECT TABLE_NAME FROM information_schema.TABLES WHERE table_name=? and table_schema = ?;", db_D)
            cmd.Parameters.AddWithValue("@table", table)
            cmd.Parameters.AddWithValue("@schema", D_db)
            ' ExecuteNonQuery runs the query once without reading it; the answer comes from the
            ' ExecuteReader call below, which runs it again.
            cmd.ExecuteNonQuery()

            Try
                Dim Readerdata As OdbcDataReader
                Readerdata = cmd.ExecuteReader
                ' When no row matches, Read returns False and the column read throws, which sends
                ' control to the catch below.
                Readerdata.Read()
                Dim table_name As String = Readerdata("table_name").ToString

                D_DéConnexion_DB()
                Return True
            Catch ex As Exception
                ' OK falls through to the final Return False, and the caller starts the initial copy.
                ' Cancel ends with True, as for a table that exists, so no copy starts.
                If MessageBox.Show("La table " + table + " va être créée", "CopyDB", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                    D_DéConnexion_DB()
                    log.Log("--Vous pouvez lancer la requête suivante sur le site distant pour vérifier l'accès au catalogue " + req + Now.ToString("dd/MM/yyyy HH:mm:ss "))
                    Return True
                End If
                D_DéConnexion_DB()
            End Try
        Catch ex As Exception
            ' Reached when connecting or querying the catalogue fails; the query text is logged so
            ' it can be run by hand on the remote server before Quitte_prog is called.
            MsgBox("Il semble y avoir un problème d'accès au catalogue des tables distantes" + vbCr + vbCr + "le programme va être fermé voir les logs" + req, MsgBoxStyle.Information, "OK")
            log.Log("--Vous pouvez lancer la requête suivante sur le site distant pour vérifier l'accès au catalogue " + req + Now.ToString("dd/MM/yyyy HH:mm:ss "))
            Quitte_prog()
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Checks the configured local table; the message shows only when it exists, and settings are
    ''' saved either way.
    ''' </summary>
    Private Sub Test_Click(sender As Object, e As EventArgs) Handles Test.Click
        'Test si Connexion possible à la BDD locale
        If L_TableExists(L_table) Then
            MsgBox("Connection ok", MsgBoxStyle.Information, "OK")
        End If
        Sauve_ini()

    End Sub
    ''' <summary>
    ''' A missing local table is fatal unless the user answers Yes to selecting another table;
    ''' then it returns False.
    ''' </summary>
    Public Function L_TableExists(table As String) As Boolean

        ' An error outside the row check, such as a failed connection, is swallowed by the outer
        ' catch and gives False without any message.
        Try
            If db_L.State = ConnectionState.Closed Then
                L_Connexion_DB()
            End If
            Dim req As String
            ' Positional ? parameters as in D_TableExists: table first, then schema L_db.
            req = "SELECT TABLE_NAME FROM information_schema.TABLES WHERE table_name=? and TABLE_SCHEMA=?;"
            cmd = New OdbcCommand(req, db_L)
            cmd.Parameters.AddWithValue("@table", table)
            cmd.Parameters.AddWithValue("@schema", L_db)
            Reader = cmd.ExecuteReader
            Try
                ' An empty result makes the column read throw, which leads to the Yes/No prompt
                ' below.
                Reader.Read()
                Dim table_name As String = Reader("table_name").ToString
                Reader.Close()


                Console.WriteLine("vv")
                Return True
            Catch ex As Exception
                res = MsgBox("La table " + table + " n'existe pas sur le serveur local." + vbCr + "Voulez-vous sélectionner une table existante ?", MsgBoxStyle.YesNo, "Erreur")
                If res = MsgBoxResult.Yes Then
                    Reader.Close()
                    Return False
                End If
                ' On No, the tray icon is removed both through the NotifyIcon and through
                ' Shell_NotifyIcon; the End statement then stops execution right after
                ' Application.Exit.
                NotifyIcon2.Dispose()
                Try
                    Shell_NotifyIcon(SUPPRIME, IconeT)
                Catch ex1 As Exception
                End Try
                Application.Exit()
                End
            End Try
        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Refresh and DoEvents make the new text visible at once, even while the caller keeps the UI
    ''' thread busy; any error is swallowed.
    ''' </summary>
    Public Sub MaJ_Statut(libelle As String, couleur As Color)
        Try
            Statut.Text = libelle
            Statut.ForeColor = couleur

            Statut.Refresh()
            Application.DoEvents()
        Catch ex As Exception
            ff = "a"
        End Try
    End Sub
    Public Sub Led(image As Bitmap)
        PB2.Image = image
    End Sub
    ''' <summary>
    ''' Reads the newest row of the data table, ordered by descending tstamp (the first selected
    ''' column), from the local database. It then runs the same query on the remote one, which must
    ''' hold a table of the same L_table name. Both results are stored as strings in the shared
    ''' fields and labels. Any error returns False, for example an empty table where the column read
    ''' throws, and fields already set keep their values.
    ''' </summary>
    Public Function Get_last_data() As Boolean
        Dim req As String
        If db_L.State <> ConnectionState.Open Then
            L_Connexion_DB()
        End If
        If db_D.State <> ConnectionState.Open Then
            D_Connexion_DB()
        End If
        req = "select tstamp,recdatetz from " + L_table + " order by 1 desc limit 1 ;"
        Try
            cmd = New OdbcCommand(req, db_L)
            Reader = cmd.ExecuteReader
            Reader.Read()
            L_last_tstamp_data = Reader("tstamp").ToString
            ' The query returns recdatetz; the "recdateTZ" lookup still matches because the ODBC
            ' reader falls back to a case-insensitive name search.
            L_last_recdateTZ_data = Reader("recdateTZ").ToString
            Reader.Close()

            L_LastTS_Data.Text = L_last_tstamp_data
            L_LastRecdTZ_Data.Text = L_last_recdateTZ_data

            cmd = New OdbcCommand(req, db_D)
            Reader = cmd.ExecuteReader
            Reader.Read()

            D_last_tstamp_data = Reader("tstamp").ToString
            D_last_recdateTZ_data = Reader("recdateTZ").ToString
            Reader.Close()

            D_LastTS_Data.Text = D_last_tstamp_data
            D_LastRecdTZ_Data.Text = D_last_recdateTZ_data
            Application.DoEvents()
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same pattern as Get_last_data, for the fixed table minimaxi.
    ''' </summary>
    Public Function Get_last_minimaxi() As Boolean
        Dim req As String
        If db_L.State <> ConnectionState.Open Then
            L_Connexion_DB()
        End If
        If db_D.State <> ConnectionState.Open Then
            D_Connexion_DB()
        End If
        req = "select tstamp,recdatetz from minimaxi order by 1 desc limit 1 ;"
        Try
            cmd = New OdbcCommand(req, db_L)
            Reader = cmd.ExecuteReader
            Reader.Read()
            L_last_tstamp_Minimaxi = Reader("tstamp").ToString
            L_last_recdateTZ_minimaxi = Reader("recdateTZ").ToString
            Reader.Close()

            L_LastTS_Minimaxi.Text = L_last_tstamp_Minimaxi
            L_LastRecdTZ_Minimaxi.Text = L_last_recdateTZ_minimaxi

            cmd = New OdbcCommand(req, db_D)
            Reader = cmd.ExecuteReader
            Reader.Read()
            D_last_tstamp_Minimaxi = Reader("tstamp").ToString
            D_last_recdateTZ_minimaxi = Reader("recdateTZ").ToString
            Reader.Close()
            D_LastTS_minimaxi.Text = D_last_tstamp_Minimaxi
            D_LastRecdTZ_Minimaxi.Text = D_last_recdateTZ_minimaxi

            Application.DoEvents()
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same pattern for alldata with its datetime column; only the remote values go to labels here,
    ''' while the local ones are kept in the fields.
    ''' </summary>
    Public Function Get_last_alldata() As Boolean

        Dim req As String
        If db_L.State <> ConnectionState.Open Then
            L_Connexion_DB()
        End If
        If db_D.State <> ConnectionState.Open Then
            D_Connexion_DB()
        End If
        Try
            req = "select tstamp,datetime from alldata order by 1 desc limit 1 ;"
            cmd = New OdbcCommand(req, db_L)
            Reader = cmd.ExecuteReader
            Reader.Read()
            L_last_tstamp_alldata = Reader("tstamp").ToString
            L_last_Datetime_alldata = Reader("datetime").ToString
            Reader.Close()

            cmd = New OdbcCommand(req, db_D)
            Reader = cmd.ExecuteReader
            Reader.Read()
            D_last_tstamp_alldata = Reader("tstamp").ToString
            D_last_Datetime_alldata = Reader("datetime").ToString
            Reader.Close()

            D_LastTS_Alldata.Text = D_last_tstamp_alldata
            D_last_Datetime.Text = D_last_Datetime_alldata
            Application.DoEvents()
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same pattern for noaa_jour; amj joins jour, mois and annee with slashes in SQL, and the row
    ''' is still chosen by highest tstamp, not by latest calendar day.
    ''' </summary>
    Public Function Get_last_NOAA_J() As Boolean
        If db_L.State <> ConnectionState.Open Then
            L_Connexion_DB()
        End If
        If db_D.State <> ConnectionState.Open Then
            D_Connexion_DB()
        End If
        Try
            Dim req As String = "select tstamp,concat(jour,'/',mois,'/',annee) as amj from noaa_jour order by 1 desc limit 1 ;"
            cmd = New OdbcCommand(req, db_L)
            Reader = cmd.ExecuteReader
            Reader.Read()
            L_last_tstamp_NOAAJour = Reader("tstamp").ToString
            L_last_amj_NOAAJour = Reader("amj").ToString
            Reader.Close()

            cmd = New OdbcCommand(req, db_D)
            Reader = cmd.ExecuteReader
            Reader.Read()
            D_last_tstamp_NOAAJour = Reader("tstamp").ToString
            D_last_amj_NOAA_j = Reader("amj").ToString
            Reader.Close()

            D_LastTS_NOAAJour.Text = D_last_tstamp_NOAAJour
            D_Last_amj_NOAAJour.Text = D_last_amj_NOAA_j

            Application.DoEvents()
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same pattern for noaa_mois, with am joining mois and annee.
    ''' </summary>
    Public Function Get_last_NOAA_M() As Boolean
        If db_L.State <> ConnectionState.Open Then
            L_Connexion_DB()
        End If
        If db_D.State <> ConnectionState.Open Then
            D_Connexion_DB()
        End If
        Try
            Dim req As String = "select tstamp,concat(mois,'/',annee) as am from noaa_mois order by 1 desc limit 1 ;"
            cmd = New OdbcCommand(req, db_L)
            Reader = cmd.ExecuteReader
            Reader.Read()
            L_last_tstamp_NOAAMois = Reader("tstamp").ToString
            L_last_am_NOAAMois = Reader("am").ToString
            Reader.Close()

            cmd = New OdbcCommand(req, db_D)
            Reader = cmd.ExecuteReader
            Reader.Read()
            D_last_tstamp_NOAAMois = Reader("tstamp").ToString
            D_last_am_NOAA_m = Reader("am").ToString
            Reader.Close()

            D_LastTS_NOAAMois.Text = D_last_tstamp_NOAAMois
            D_Last_am_NOAAMois.Text = D_last_am_NOAA_m

            Application.DoEvents()
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    Private Sub TX1_Tick_1(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Formats seconds as minutes:seconds. For example, 125 gives 125 \ 60 = 2 minutes and 125 -
    ''' 120 = 5 seconds; adding 100 gives 105, and characters 1 to 2 are "05", so the result is
    ''' "2:05". Any error returns "0".
    ''' </summary>
    Public Function Secheure(sec As Integer) As String
        Try
            ' Called on each tick with the countdown, so the transfer fires when the countdown
            ' reads exactly 2 and all five tables are ready; a cycle whose ticks skip the value 2
            ' fires no transfer.
            If sec = 2 And GlobalVariables.fin_1 = True And GlobalVariables.fin_2 = True And GlobalVariables.fin_3 = True And GlobalVariables.fin_4 = True And GlobalVariables.fin_5 = True Then
                Transfert()
            End If
            Dim tmp As Integer = sec - ((sec \ 60) * 60)
            ' Adding 100 turns a seconds value of 0 to 59 into three digits, so Substring(1, 2)
            ' gives two digits with a leading zero.
            tmp = tmp + 100
            Return (sec \ 60).ToString & ":" & tmp.ToString().Substring(1, 2)
        Catch ex As Exception
        End Try
        Return "0"
    End Function
    Private Sub DataChk_CheckedChanged(sender As Object, e As EventArgs) Handles DataChk.CheckedChanged
        ' CheckState converts to 0 for Unchecked, 1 for Checked and 2 for Indeterminate, so only
        ' Unchecked gives False; the three handlers below work the same way.
        I_Data = CBool(DataChk.CheckState)
    End Sub
    Private Sub MiniMaxiChk_CheckedChanged(sender As Object, e As EventArgs) Handles MiniMaxiChk.CheckedChanged
        I_Minimaxi = CBool(MiniMaxiChk.CheckState)
    End Sub
    Private Sub AlldataChk_CheckedChanged(sender As Object, e As EventArgs) Handles AlldataChk.CheckedChanged
        I_Alldata = CBool(AlldataChk.CheckState)
    End Sub
    Private Sub NOAAChk_CheckedChanged(sender As Object, e As EventArgs) Handles NOAAChk.CheckedChanged
        I_Noaa = CBool(NOAAChk.CheckState)
    End Sub
    ''' <summary>
    ''' Recomputes the countdown from the time elapsed since date2 instead of decrementing, so late
    ''' ticks do not drift. For example, with xInit 60 and 58.4 s elapsed, CInt gives 58 and x = 2,
    ''' so Secheure calls Transfert; at 60 s x reaches 0, date2 restarts and x goes back to 60.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            Dim t As TimeSpan = Now - date2
            Dim s As Integer = CInt(t.TotalSeconds)
            x = xInit - s
            If x <= 0 Then
                date2 = Now
                x = xInit
            End If
        Catch ex As Exception
        End Try
        Tempo.Text = Secheure(x)
    End Sub

End Class

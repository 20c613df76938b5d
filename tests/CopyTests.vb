''' <summary>The connection tests and the copies, against the MariaDB server of stubs/env.sh.</summary>
Public Class CopyTests
    ''' <summary>
    ''' The tests set these five flags False before a start, which then copies the tables, and True
    ''' before a timer tick or Transfert, which then copy only what is new;
    ''' TimerWaitsWhileAnInitialCopyRuns shows that fin_3 alone set False holds the transfer back.
    ''' </summary>
    Private Shared Sub AllTablesReady(ready As Boolean)
        GlobalVariables.fin_1 = ready : GlobalVariables.fin_2 = ready : GlobalVariables.fin_3 = ready
        GlobalVariables.fin_4 = ready : GlobalVariables.fin_5 = ready
    End Sub

    ''' <summary>Rows newer than the target's newest in data and alldata, and new values in every row of the others.</summary>
    Private Shared Sub NewSourceRows()
        ' Each of data and alldata gets one row at tstamp 1700000900, so their counts go from 3 to
        ' 4. The UPDATEs give every row of minimaxi, noaa_jour and noaa_mois new maxima, so a
        ' transfer that refreshes those tables shows the new values.
        Sql("meteo", "INSERT INTO data (tstamp, recdateTZ, AMJ) VALUES (1700000900, 202311142328, 20231114);" &
            "INSERT INTO alldata (tstamp, DateTime, T, UV) VALUES (1700000900, '2023-11-14 22:28:20', 10.7, 1.5);" &
            "UPDATE minimaxi SET t_out_maxi = 16.1, UV_maxi = NULL; UPDATE noaa_jour SET Max_T = 16.1; UPDATE noaa_mois SET Max_T = 30.5;")
    End Sub

    <Fact>
    Public Sub TestSourceFindsTheTableAndSavesTheSettings()
        ResetDatabases()
        Dim form = FilledForm()
        ' BoxAfter waits for the answering thread to record a new message box and gives its text.
        Assert.Equal("Connection ok", BoxAfter(AddressOf form.Test.PerformClick))
        ' COPY_DB is written with backslashes and is turned into a Unix path here; the target's
        ' name in the file shows that a test also saves the target fields.
        Assert.Contains("meteo_cible", File.ReadAllText(COPY_DB.Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub TestSourceWithAWrongPasswordSaysTheConnectionFailed()
        Dim form = FilledForm("mauvais")
        Dim box = BoxAfter(AddressOf form.Test.PerformClick)
        ' The box must not echo the password, while the log keeps its own shorter failure line.
        Assert.StartsWith("Connection KO, paramètres locaux invalides", box)
        Assert.DoesNotContain("mauvais", box)
        Assert.Contains("Connection KO, paramètres invalides", File.ReadAllText(COPY_LOG.Replace("\", "/")))
        ' Correcting the password on the same form must connect, so a failed attempt leaves no
        ' connection state behind.
        form.pw.Text = "meteo"
        Assert.Equal("Connection ok", BoxAfter(AddressOf form.Test.PerformClick))
    End Sub

    <Fact>
    Public Sub TestTargetConnects()
        Dim form = FilledForm()
        ' Dtest checks the target connection the same way Test checks the source.
        Assert.Equal("Connection ok", BoxAfter(AddressOf form.Dtest.PerformClick))
    End Sub

    ''' <summary>Started as the automatic start starts it, without the timer that Démarrer starts.</summary>
    <Fact>
    Public Sub FirstStartCopiesEveryTableIntoTheEmptyTarget()
        ResetDatabases()
        Dim form = FilledForm()
        ' With every flag False, Lance treats each table as not yet copied and creates it in the
        ' empty target.
        AllTablesReady(False)
        ' The timer is stopped so no transfer runs during the wait; the check after the copy then
        ' shows that the copy started the timer again.
        form.Timer1.Stop()
        ' Only the boxes opened after this point are compared, so boxes from earlier tests do not
        ' count.
        Dim seen = Boxes.Count
        form.Lance()
        ' fin_5 is used as the end of the whole copy; WaitFor pumps messages so that the copy's
        ' work on the window can go on.
        Assert.True(WaitFor(Function() GlobalVariables.fin_5, 120), "the copy of noaa_mois did not end")
        For Each table In Tables
            Assert.Equal(table & " " & Sql("meteo", "SELECT tstamp FROM " & table & " ORDER BY 1"),
                         table & " " & Sql("meteo_cible", "SELECT tstamp FROM " & table & " ORDER BY 1"))
        Next
        ' One "va être créée" box per table, in the order of Tables; the answering thread presses
        ' OK on each one.
        Assert.Equal(Tables.Select(Function(t) "La table " & t & " va être créée"), Boxes.Skip(seen))
        ' data, minimaxi and noaa_jour get ix_AMJ, noaa_mois gets ix_AM, and alldata gets no such
        ' index. In the LIKE pattern, '\\_' is read as a literal underscore.
        Assert.Equal("data ix_AMJ|minimaxi ix_AMJ|noaa_jour ix_AMJ|noaa_mois ix_AM", Sql("meteo_cible",
            "SELECT GROUP_CONCAT(DISTINCT table_name, ' ', index_name ORDER BY table_name SEPARATOR '|') FROM information_schema.statistics WHERE table_schema = 'meteo_cible' AND index_name LIKE 'ix\\_AM%'"))
        Assert.True(form.Timer1.Enabled)
        ' The timer's next transfer is committed: another connection sees its rows.
        NewSourceRows()
        ' Secheure(2) runs one transfer. The counts are then read by a separate mariadb process,
        ' so they see only committed rows.
        form.Secheure(2)
        Assert.Equal({4, 4}, {Count("meteo_cible", "data"), Count("meteo_cible", "alldata")})
        form.ArrêtToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub FirstStartWithAWrongSourcePasswordCreatesNoTableAndSaysSo()
        ResetDatabases()
        Dim form = FilledForm("mauvais")
        AllTablesReady(False)
        form.DémarreToolStripMenuItem.PerformClick()
        ' The start fails on data, the first table, and the error appears in the status bar rather
        ' than in a box.
        Assert.True(WaitFor(Function() form.Statut.Text.StartsWith("Échec du chargement initial de la table data")), form.Statut.Text)
        Assert.Equal("", Sql("meteo_cible", "SHOW TABLES"))
        ' After the failure the first table's flag stays False, so a later start tries it again.
        Assert.False(GlobalVariables.fin_1)
        form.ArrêtToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub FirstStartAnsweredCancelCopiesNothing()
        ResetDatabases()
        Dim form = FilledForm()
        AllTablesReady(False)
        ' The answering thread reads Answer for each message box; Finally restores OK even if the
        ' click throws, so later tests are answered OK.
        Answer = DialogResult.Cancel
        Try
            form.DémarreToolStripMenuItem.PerformClick()
        Finally
            Answer = DialogResult.OK
        End Try
        ' Cancel still sets fin_1 True, even though no table is created.
        Assert.True(GlobalVariables.fin_1)
        Assert.Equal("", Sql("meteo_cible", "SHOW TABLES"))
        form.ArrêtToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub StartCopiesOnlyTheNewerRowsAndShowsTheNewest()
        CopiedDatabases()
        NewSourceRows()
        Dim form = FilledForm()
        AllTablesReady(False)
        ' The tables already exist here, so no creation box opens. The counts are read just after
        ' the click, without WaitFor, so this start's copy has finished when the click returns.
        form.DémarreToolStripMenuItem.PerformClick()
        Assert.Equal({4, 4}, {Count("meteo_cible", "data"), Count("meteo_cible", "alldata")})
        ' Every source row now holds 16.1, yet the older target row keeps 14.8: the start only
        ' brings over the newest row of these tables.
        Assert.Equal("14.8" & vbLf & "16.1", Sql("meteo_cible", "SELECT t_out_maxi FROM minimaxi ORDER BY tstamp"))
        Assert.Equal("14.8" & vbLf & "16.1", Sql("meteo_cible", "SELECT Max_T FROM noaa_jour ORDER BY Tstamp"))
        Assert.Equal("29.3" & vbLf & "30.5", Sql("meteo_cible", "SELECT Max_T FROM noaa_mois ORDER BY Tstamp"))
        Assert.Equal("1.5", Sql("meteo_cible", "SELECT UV FROM alldata WHERE tstamp = 1700000900"))
        ' The three labels show the newest tstamp of the source data table and of the target data
        ' and alldata tables.
        Assert.Equal({"1700000900", "1700000900", "1700000900"}, {form.L_LastTS_Data.Text, form.D_LastTS_Data.Text, form.D_LastTS_Alldata.Text})
        Assert.True(form.Timer1.Enabled)
        form.ArrêtToolStripMenuItem.PerformClick()
        Assert.False(form.Timer1.Enabled)
        Assert.True(form.DémarreToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub TimerRunsATransferTwoSecondsBeforeTheEnd()
        CopiedDatabases()
        NewSourceRows()
        Dim form = FilledForm()
        AllTablesReady(True)
        ' Secheure takes the seconds left on the countdown: at 3 nothing is copied, and at 2 the
        ' transfer runs.
        form.Secheure(3)
        Assert.Equal(3, Count("meteo_cible", "data"))
        form.Secheure(2)
        Assert.Equal(4, Count("meteo_cible", "data"))
    End Sub

    <Fact>
    Public Sub TransferLeavesTheUncheckedTablesAlone()
        CopiedDatabases()
        NewSourceRows()
        Dim form = FilledForm()
        form.DataChk.Checked = False : form.NOAAChk.Checked = False
        AllTablesReady(True)
        ' Transfert is called directly. Data is unchecked and stays at 3, alldata is checked and
        ' goes to 4, and noaa_jour keeps its old maximum of 15.2 instead of 16.1.
        form.Transfert()
        Assert.Equal({3, 4}, {Count("meteo_cible", "data"), Count("meteo_cible", "alldata")})
        Assert.Equal("15.2", Sql("meteo_cible", "SELECT MAX(Max_T) FROM noaa_jour"))
    End Sub

    <Fact>
    Public Sub TimerWaitsWhileAnInitialCopyRuns()
        CopiedDatabases()
        NewSourceRows()
        Dim form = FilledForm()
        AllTablesReady(True)
        GlobalVariables.fin_3 = False
        ' This is the same tick that transfers in TimerRunsATransferTwoSecondsBeforeTheEnd; here
        ' fin_3 is False and nothing is copied.
        form.Secheure(2)
        Assert.Equal(3, Count("meteo_cible", "data"))
    End Sub
End Class

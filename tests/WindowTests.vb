''' <summary>The main window and what it does without copying.</summary>
Public Class WindowTests
    <Fact>
    Public Sub MainWindowOpensWithItsIconAndLeds()
        Dim form = MainForm()
        Assert.Equal("Copie DB locale vers DB distante", form.Text)
        ' The pixel at 8,8 is checked for the window icon and for the two LED images.
        Assert.Equal(Color.SteelBlue.ToArgb(), form.Icon.ToBitmap().GetPixel(8, 8).ToArgb())
        Assert.Equal(Color.Lime.ToArgb(), MyApp.Resources.led_vert.GetPixel(8, 8).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), MyApp.Resources.led_rouge.GetPixel(8, 8).ToArgb())
    End Sub

    <Fact>
    Public Sub NextStartReadsTheSavedSettingsAndListsTheDrivers()
        Dim form = FilledForm()
        form.NumUD.Value = 7
        form.MiniMaxiChk.Checked = False
        form.Sauve_ini()
        ' A new instance, not the shared MainForm, so it reads the just-saved settings file as a
        ' fresh start does.
        Dim nextStart As New CopieDB()
        nextStart.Show()
        Application.DoEvents()
        ' The driver list holds only the single ODBC driver installed in the test environment.
        Assert.Equal(New Object() {"MySQL ODBC MariaDB"}, nextStart.driver.Items.Cast(Of Object).ToArray())
        Assert.Equal("MySQL ODBC MariaDB", nextStart.Ddriver.SelectedItem)
        ' NomRep shows Work because FilledForm set I_Repert before the save.
        Assert.Equal({"127.0.0.1", "meteo", "meteo", "meteo_cible", "data", Work, Stubs},
                     {nextStart.host.Text, nextStart.pw.Text, nextStart.database.Text, nextStart.Ddatabase.Text, nextStart.table.Text, nextStart.NomRep.Text, nextStart.RepMy.Text})
        Assert.Equal(7D, nextStart.NumUD.Value)
        Assert.Equal({False, True}, {nextStart.MiniMaxiChk.Checked, nextStart.NOAAChk.Checked})
        Assert.Equal("minimaxi", nextStart.LabLMinimaxi.Text)
        ' Hidden so that it does not stay visible alongside the main window.
        nextStart.Hide()
    End Sub

    <Fact>
    Public Sub CountdownShowsMinutesAndTwoDigitSeconds()
        ' 245 s is 4 minutes and 5 seconds, and the seconds are padded to two digits.
        Assert.Equal("4:05", MainForm().Secheure(245))
    End Sub

    <Fact>
    Public Sub SelectButtonsSetTheWorkingAndMySqlFolders()
        Dim form = MainForm()
        ' The answering thread presses OK on the folder dialogs, so each preset path is taken; the
        ' expected values show it reaching both the text box and the global.
        form.FolderBrowserDialog1.SelectedPath = Work
        form.SelFich.PerformClick()
        Assert.Equal({Work, Work}, {form.NomRep.Text, I_Repert})
        form.FolderBrowserDialog2.SelectedPath = Stubs
        form.SelMy.PerformClick()
        Assert.Equal({Stubs, Stubs}, {form.RepMy.Text, I_MyRep})
    End Sub

    <Fact>
    Public Sub AboutSaysItDoesNotWorkOutsideAnInstalledDeployment()
        Dim form = MainForm()
        Assert.Equal("Ne fonctionne pas en mode debug", BoxAfter(AddressOf form.AProposToolStripMenuItem2.PerformClick))
    End Sub

    <Fact>
    Public Sub VisualiseShowsTheLogInTheViewer()
        Dim form = MainForm()
        ' A line is written first so that the log file exists for the viewer.
        log.Log("ligne du journal")
        form.VisualiseToolStripMenuItem.PerformClick()
        Dim logFile = COPY_LOG.Replace("\", "/")
        ' The shell loop polls until an xmessage process titled notepad shows exactly this log
        ' file; Run's 20 s limit ends the wait otherwise, and the viewer is then killed.
        Run("sh", "-c ""until pgrep -f 'xmessage -title notepad -file " & logFile & "$' >/dev/null; do sleep 0.2; done""")
        Run("pkill", "-x xmessage")
    End Sub

    <Fact>
    Public Sub TrayMenuShowsTheHiddenWindow()
        Dim form = MainForm()
        form.CacherToolStripMenuItem.PerformClick()
        Assert.False(form.Visible)
        ' MenuItem2 is the tray menu item that shows the window again after Cacher hid it.
        form.MenuItem2.PerformClick()
        Assert.True(form.Visible)
    End Sub
End Class

Imports System.Text.RegularExpressions

''' <summary>The program run as a user runs it, for the jobs that end or start the process.</summary>
Public Class ProcessTests
    Private Shared Function NewHome() As String
        ' A random empty folder serves as HOME, so the started program finds no saved settings and
        ' writes its COPY2SQL files where the test can read them.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>Starts the program, does to its window what a user does, and waits until the process ends.</summary>
    Private Shared Function EndsAfter(home As String, action As Action(Of Long)) As Boolean
        Dim window As Long
        Using p = StartProgram(home, window)
            Try
                action(window)
                ' This is False if the process has not ended within 20 s. Finally kills the
                ' process either way, so none outlives the test.
                Return p.WaitForExit(20000)
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Function

    ''' <summary>The middle of the program's tray icon: the 24x24 window that the X server numbers with its main window.</summary>
    Private Shared Function TrayIcon(window As Long) As String
        For Each line In Run("xwininfo", "-root -tree").Split({vbLf}, StringSplitOptions.None)
            ' xwininfo -tree prints a window's geometry relative to its parent and then its
            ' absolute position; the groups capture the hex id and that absolute x and y.
            Dim m = Regex.Match(line, "^\s*0x([0-9a-f]+) .* 24x24\+\d+\+\d+\s+\+(\d+)\+(\d+)")
            ' The X server gives each client a range of ids, so equal bits above the 21st mean the
            ' icon window belongs to the same client as the main window.
            If m.Success AndAlso Convert.ToInt64(m.Groups(1).Value, 16) >> 21 = window >> 21 Then
                ' Adding 12 to each coordinate gives the centre of the 24x24 icon; a position of
                ' +100+200 gives "112 212".
                Return (CInt(m.Groups(2).Value) + 12) & " " & (CInt(m.Groups(3).Value) + 12)
            End If
        Next
        Throw New Xunit.Sdk.XunitException("no tray icon")
    End Function

    <Fact>
    Public Sub QuitteEndsTheProgramAndSavesItsSettings()
        Dim home = NewHome()
        ' This left-clicks window point 40,12, the item that the test name calls Quitte; the
        ' process must then end within 20 s.
        Assert.True(EndsAfter(home, Sub(window) Run("xdotool", "mousemove --window " & window & " 40 12 click 1")))
        ' Quitting writes the settings file, and its content starts with 2.0.0.
        Assert.StartsWith("2.0.0", File.ReadAllText(Path.Combine(home, "COPY2SQL.DB")))
        Assert.Contains("Fin du programme", File.ReadAllText(Path.Combine(home, "COPY2SQL.LOG")))
    End Sub

    <Fact>
    Public Sub TrayExitEndsTheProgram()
        Assert.True(EndsAfter(NewHome(), Sub(window)
                                             ' A right click (button 3) on the icon opens the tray
                                             ' menu. The next command waits for that menu and
                                             ' clicks its item at 20,10.
                                             Run("xdotool", "mousemove " & TrayIcon(window) & " click 3")
                                             Run("xdotool", "search --sync --onlyvisible --name ""Menu PopUp"" mousemove --window %1 20 10 click 1")
                                         End Sub))
    End Sub

    <Fact>
    Public Sub TrayDoubleClickHidesAndShowsTheWindow()
        Assert.True(EndsAfter(NewHome(), Sub(window)
                                             Dim icon = TrayIcon(window)
                                             ' Windows lists only visible windows, so a double
                                             ' click must remove the main window from it and a
                                             ' second double click must bring it back.
                                             Run("xdotool", "mousemove " & icon & " click --repeat 2 --delay 80 1 sleep 1")
                                             Assert.DoesNotContain(window, Windows())
                                             Run("xdotool", "mousemove " & icon & " click --repeat 2 --delay 80 1 sleep 1")
                                             Assert.Contains(window, Windows())
                                             ' The window is closed so that the process ends, as
                                             ' EndsAfter requires.
                                             Run("wmctrl", "-i -c " & window)
                                         End Sub))
    End Sub

    <Fact>
    Public Sub CloseBoxEndsTheProgramWithALogLine()
        Dim home = NewHome()
        ' wmctrl -c asks the window to close, as the close box does; the log then ends with an
        ' "Arrêt … le" line followed by a digit.
        Assert.True(EndsAfter(home, Sub(window) Run("wmctrl", "-i -c " & window)))
        Assert.Matches("Arrêt \S+ le \d", File.ReadAllText(Path.Combine(home, "COPY2SQL.LOG")))
        Assert.StartsWith("2.0.0", File.ReadAllText(Path.Combine(home, "COPY2SQL.DB")))
    End Sub

    <Fact>
    Public Sub AutomaticStartCopiesByItselfAtTheNextStart()
        CopiedDatabases()
        Sql("meteo", "INSERT INTO data (tstamp, recdateTZ, AMJ) VALUES (1700000900, 202311142328, 20231114);")
        Dim form = FilledForm()
        form.AutomatiqueToolStripMenuItem.PerformClick()
        Assert.True(form.I_auto)
        ' The saved settings, with automatic start on, are copied into a fresh HOME for the
        ' started program.
        form.Sauve_ini()
        Dim home = NewHome()
        File.Copy(COPY_DB.Replace("\", "/"), Path.Combine(home, "COPY2SQL.DB"))
        ' Automatique is toggled off again and saved, so this test process's own settings are not
        ' left automatic.
        form.AutomatiqueToolStripMenuItem.PerformClick()
        form.Sauve_ini()
        Assert.True(EndsAfter(home, Sub(window)
                                        ' With no user action, the started program must copy the
                                        ' one new data row within 60 s.
                                        Assert.True(WaitFor(Function() Count("meteo_cible", "data") = 4, 60))
                                        Run("wmctrl", "-i -c " & window)
                                    End Sub))
    End Sub
End Class

' Runs a tray-resident window that holds connection settings for copying table contents from a
' local database to a remote one, and starts or stops the copy timer. Load builds the tray menu,
' fixes the settings and log paths in My Documents, lists ODBC drivers from the registry and only
' then calls Lit_DB, so stored driver names can match list items. The TextChanged handlers mirror
' each field into the shared L_ and D_ variables, which Sauve_ini writes one value per line and
' Lit_DB reads back in exactly the same order. Closing, Quitte_prog and the tray Exit item each
' end the whole process.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.IO
Imports System.Collections

Partial Public Class CopieDB
 Inherits System.Windows.Forms.Form

    Public Sub New()
        ' I_VERSION is written as the first line of the settings file by Sauve_ini; Lit_DB reads
        ' it only to skip past it.
        I_VERSION = "2.0.0"
        InitializeComponent()
    End Sub

    Private Sub Quitte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        '  Arrete + Quitte prog()
        NotifyIcon2.Dispose()
        Try
            ' Errors from removing the tray icon are ignored so that exiting always goes ahead;
            ' unlike Quitte_prog, this path does not save settings.
            Shell_NotifyIcon(SUPPRIME, IconeT)
        Catch ex As Exception
        End Try
        ' Application.Exit raises FormClosing with ApplicationExitCall, which FormClosing does not
        ' End on, so the End after it is what stops the process.
        Application.Exit()
        End
    End Sub
    ''
    Sub Arret()  ' bouton arret   
        ' Called from MonBouton; it clears the running flag, unlocks both parameter groups and
        ' stops the timer.
        running = False
        L_DataBaseParam.Enabled = True
        D_DataBaseParam.Enabled = True
        Timer1.Stop()
    End Sub
    Private Sub CopieDB_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ''
        Me.contextMenu1 = New System.Windows.Forms.ContextMenu()
        MenuItem1 = New System.Windows.Forms.MenuItem()
        MenuItem2 = New System.Windows.Forms.MenuItem()
        ' Initialise le menuItem1
        MenuItem1.Index = 0
        MenuItem1.Text = "E&xit"
        '        'MenuItem2
        MenuItem2.Index = 1
        MenuItem2.Text = "&Montrer"
        Me.contextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        Me.contextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2})
        ' SetIcone rebuilds the context menu, sets the icon and hides the tray icon, so the next
        ' lines must run after it to show the icon again and replace its tooltip text.
        Call SetIcone()
        NotifyIcon2.ContextMenu = Me.contextMenu1    ' Associe le menu contextuel 
        NotifyIcon2.Visible = True    ' Visible
        NotifyIcon2.Text = "Copie le contenu des tables" + vbCr + "vers un site distant"

        ' Both the settings file and the log live in the user's Documents folder, so each Windows
        ' user has separate settings.
        HOME_REPERT = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        COPY_DB = HOME_REPERT + "\COPY2SQL.DB"     ' base dir du prog
        COPY_LOG = HOME_REPERT + "\COPY2SQL.LOG"

        Call Montre_Menu()
        ' I_auto is tested here before Lit_DB has loaded it; Lit_DB calls Lance itself when the
        ' stored flag is true.
        If (I_auto = True) Then
            Lance()
        End If
        bouton = True
        ' Any error while listing drivers or loading settings is ignored, and the window still
        ' opens with whatever the fields hold.
        Try
            Pilotes()
            Lit_DB()
        Catch ex As Exception
        End Try
        ' This runs after Lit_DB, so it overwrites the empty status text that Lit_DB sets in
        ' automatic mode.
        Statut.Text = "Arrêt "
        Statut.ForeColor = Color.Black
        If (I_auto = True) Then
            bouton = False
        End If
        ' MonBouton reads bouton: True here leads to Arret, stopping the timer and unlocking the
        ' settings; in automatic mode bouton is False, so MonBouton only flips it back to True and
        ' the timer is left alone.
        Call MonBouton()
    End Sub
    ''' <summary>
    ''' A user close is cancelled and the window hidden, and the settings are saved as Quitte saves
    ''' them. The End that follows runs for every close reason but Application.Exit, whose callers
    ''' end the process with their own End.
    ''' </summary>
    Public Sub CopieDB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            Try
                ' My.Application.Deployment.CurrentVersion throws when the program is not
                ' network-deployed, so the Catch writes the stop banner without a version.
                log.Log("Version : " + My.Application.Deployment.CurrentVersion.ToString + "-----------------------------------------" + vbCrLf + "Arrêt VP2SQL le " + Now + vbCrLf + "-----------------------------------------")
            Catch ex As System.Exception
                log.Log("-----------------------------------------" + vbCrLf + "Arrêt copie4db le " + Now + vbCrLf + "-----------------------------------------")
            End Try
            Try
                Sauve_ini()
            Catch
            End Try
            e.Cancel = True
            Me.Visible = False
            ' The tray icon is disposed so that it does not stay in the notification area once End
            ' stops the process.
            NotifyIcon2.Dispose()
        End If
        If e.CloseReason <> CloseReason.ApplicationExitCall Then End
    End Sub

    Private Sub NotifyIcon2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon2.MouseClick
        With Me
            ' A single click only restores a hidden window; WindowState is reset because
            ' minimizing hides the form while leaving it Minimized.
            Select Case .Visible
                Case True
                Case Else
                    .Visible = True
                    .WindowState = FormWindowState.Normal
            End Select

        End With
    End Sub

    Private Sub NotifyIcon2_DoubleClick(ByVal Sender As Object, e As System.EventArgs) Handles NotifyIcon2.DoubleClick
        'Lance Programme depuis le menu dans la Tray 
        With Me
            ' A double click toggles visibility, hiding the window when it is shown and showing it
            ' when it is hidden.
            Select Case .Visible
                Case True
                    .Hide()
                Case Else
                    .Show()
            End Select
        End With
    End Sub
    Private Sub CopieDB_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Minimizing sends the program to the tray instead of the taskbar; WindowState stays
        ' Minimized until a tray click restores it.
        Select Case Me.WindowState      'GET FORMS LATEST STATE
            Case System.Windows.Forms.FormWindowState.Minimized ' If minimized -
                Me.Hide()                                     ' hide it
                NotifyIcon2.Visible = True                    ' and show trayicon 
        End Select
    End Sub


    Private Sub DémarrerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DémarreToolStripMenuItem.Click
        ' Settings are saved before the timer starts, so a crash during copying still keeps the
        ' values in use.
        Call Sauve_ini()
        Timer1.Start()
        Timer1.Enabled = True ' demarre
        Call Lance()
        Statut.Visible = True  ' montre statut
        Statut.Text = ""
        Statut.ForeColor = Color.Green
    End Sub
    Private Sub ArrêterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArrêtToolStripMenuItem.Click
        Timer1.Stop()
        Statut.Text = "Arrêt "
        Statut.ForeColor = Color.Black
        ' IsRunning(False) below turns the Start, Automatic and Quit items back on and turns Stop
        ' off.
        Timer1.Enabled = False ' Arreter 
        Statut.Visible = False  ' Cache
        Call IsRunning(False)
        ' remplir le log   
        log.Log("--Arrêt du " + Now.ToString("dd/MM/yyyy HH:mm:ss "))
        Me.ControlBox = True      'affiche le "X" pur quitter
    End Sub
    Private Sub QuitteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitteToolStripMenuItem.Click
        Quitte_prog()
    End Sub
    Public Sub Quitte_prog()
        ' remplir le log   
        log.Log("Fin du programme " + Now.ToString("dd/MM/yyyy HH:mm:ss "))
        ' A failed save is ignored so that quitting cannot be blocked by a settings file error.
        Try
            Sauve_ini()
        Catch
        End Try
        NotifyIcon2.Dispose()
        Application.Exit()
        End

    End Sub
    Private Sub CacherToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CacherToolStripMenuItem.Click
        NotifyIcon2.Visible = True
        Me.Hide()
    End Sub
    Private Sub VisualiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisualiseToolStripMenuItem.Click
        ' The log is opened in Notepad, which runs as a separate process.
        Shell("notepad.exe " & COPY_LOG, AppWinStyle.MaximizedFocus)
    End Sub
    Private Sub EffaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EffaceToolStripMenuItem.Click
        If My.Computer.FileSystem.FileExists(COPY_LOG) Then
            ' With AllDialogs and DoNothing, the user may cancel the deletion with no exception;
            ' the file goes to the Recycle Bin, not deleted outright.
            My.Computer.FileSystem.DeleteFile(COPY_LOG, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
        End If
    End Sub
    Private Sub AProposToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles AProposToolStripMenuItem2.Click
        Try
            Dim Msg As String
            Msg = "Application: " + My.Application.Info.AssemblyName + vbCrLf
            ' CurrentVersion throws when the application was not network-deployed, which is what
            ' the Catch message reports as debug mode.
            Msg = Msg + "Version: " + My.Application.Deployment.CurrentVersion.ToString + vbCrLf
            Msg = Msg + "Path: " + Application.StartupPath + vbCrLf
            Msg = Msg + "Company: " + Application.CompanyName + vbCrLf
            Msg = Msg + "Product: " + Application.ProductName + vbCrLf
            MessageBox.Show(Msg)
        Catch ex As System.Exception
            MessageBox.Show("Ne fonctionne pas en mode debug")
        End Try
    End Sub
    Private Sub AutomatiqueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutomatiqueToolStripMenuItem.Click
        ' The CheckState value (Unchecked is 0, Checked is 1) is stored in I_auto, which other
        ' code compares with True and Sauve_ini saves.
        I_auto = (AutomatiqueToolStripMenuItem.CheckState)
    End Sub
    Private Sub SetIcone()
        Me.contextMenu1 = New System.Windows.Forms.ContextMenu()
        MenuItem1 = New System.Windows.Forms.MenuItem()
        MenuItem2 = New System.Windows.Forms.MenuItem()
        ' Initialise le menuItem1
        MenuItem1.Index = 0
        MenuItem1.Text = "E&xit"
        '        'MenuItem2
        MenuItem2.Index = 1
        MenuItem2.Text = "&Montrer"
        Me.contextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        Me.contextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2})
        'Sys Tray 
        NotifyIcon2.Icon = My.Resources.SQL2SQL
        NotifyIcon2.ContextMenu = Me.contextMenu1    ' Associe le menu contextuel 
        NotifyIcon2.Visible = True    ' Visible
        NotifyIcon2.Text = "Contrôle Alarmes Météo"
        ' The icon is left hidden here; CopieDB_Load shows it again right after this call.
        NotifyIcon2.Visible = False
    End Sub
    Private Sub Montrer_Click(ByVal Sender As Object, e As System.EventArgs) Handles MenuItem2.Click
        Me.Activate()
        ' While the window is on screen, the tray icon is hidden; minimizing or Cacher shows it
        ' again.
        NotifyIcon2.Visible = False
        Me.Show()
    End Sub
    Public Function IsRunning(xrunning As Boolean) As Boolean
        ' While running, Start, Automatic and Quit are disabled and only Stop is enabled; the
        ' argument is returned unchanged.
        If (xrunning = True) Then
            Cache_Menu()
        Else
            Montre_Menu()
        End If
        Return xrunning
    End Function
    Private Sub Montre_Menu()
        AutomatiqueToolStripMenuItem.Enabled = True
        DémarreToolStripMenuItem.Enabled = True
        QuitteToolStripMenuItem.Enabled = True
        ArrêtToolStripMenuItem.Enabled = False
    End Sub
    Private Sub Cache_Menu()
        AutomatiqueToolStripMenuItem.Enabled = False
        DémarreToolStripMenuItem.Enabled = False
        QuitteToolStripMenuItem.Enabled = False
        ArrêtToolStripMenuItem.Enabled = True
    End Sub
    Private Function L_valide_entree_db() As Boolean
        ' pas de table 
        If (host.Text = "") Then
            MsgBox("Aucun host local sélectionné", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If

        If (Port.Text = "") Then
            MsgBox("Aucun port local sélectionné", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If
        If (user.Text = "") Then
            MsgBox("Aucun utilisateur local sélectionné", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If
        Try
            Dim x As String
            ' SelectedItem is Nothing when no driver is chosen, so ToString throws and the Catch
            ' reports the missing driver.
            x = driver.SelectedItem.ToString
        Catch ex As Exception
            MsgBox("Aucun pilote local sélectionné", MsgBoxStyle.Critical, "Erreur")
            Return False
        End Try
        If (database.Text = "") Then
            MsgBox("Aucune base de données locale sélectionnée", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If
        ' local table 
        If (table.Text = "") Then
            MsgBox("Aucune table locale sélectionnée", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If
        ' The shared variables are set only after every check passes, so a failed check leaves the
        ' old values in place.
        L_host = host.Text
        L_port = Port.Text
        L_user = user.Text
        L_db = database.Text
        L_table = table.Text
        I_auto = (AutomatiqueToolStripMenuItem.CheckState)
        L_pw = pw.Text
        Try
            L_drv = driver.SelectedItem.ToString()
        Catch ex As Exception
        End Try
        Return True
    End Function
    Private Function D_valide_entree_db() As Boolean
        ' base distante 

        If (Dhost.Text = "") Then
            MsgBox("Aucun host distant sélectionné", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If
        If (Dport.Text = "") Then
            MsgBox("Aucun port distant sélectionné", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If
        If (Duser.Text = "") Then
            MsgBox("Aucun utilisateur distant sélectionné", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If
        Try
            Dim x As String
            x = Ddriver.SelectedItem.ToString
        Catch ex As Exception
            MsgBox("Aucun pilote distant sélectionné", MsgBoxStyle.Critical, "Erreur")
            Return False
        End Try
        If (Ddatabase.Text = "") Then
            MsgBox("Aucune base de données distante sélectionnée", MsgBoxStyle.Critical, "Erreur")
            Return False
        End If

        D_host = Dhost.Text
        D_port = Dport.Text
        D_user = Duser.Text
        D_db = Ddatabase.Text

        D_pw = Dpw.Text
        Try
            D_drv = Ddriver.SelectedItem.ToString()
        Catch ex As Exception
        End Try
        Return True
    End Function
    Private Sub Driver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles driver.SelectedIndexChanged
        ' This keeps L_drv in step with the list, so Sauve_ini writes the current choice even
        ' without validation.
        L_drv = driver.SelectedItem.ToString()
    End Sub
    Private Sub D_masque(ByVal haut As Boolean)
        ' Dsrv is enabled only when haut is False.
        Dsrv.Enabled = Not haut
    End Sub
    Private Sub D_driver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Ddriver.SelectedIndexChanged
        D_drv = Ddriver.SelectedItem.ToString()
    End Sub
    Private Sub NumUD_ValueChanged(sender As Object, e As EventArgs) Handles NumUD.ValueChanged
        ' I_NumUD keeps the minutes as entered and xInit holds the same delay in seconds: 5
        ' minutes gives 300.
        I_NumUD = Convert.ToInt16(NumUD.Value)
        xInit = Convert.ToInt32(NumUD.Value) * 60
    End Sub
    Public Sub Pilotes()
        ' Regarde en 32 et 64 bits
        Dim key32 As String = ""
        Dim list As System.Collections.IList = Nothing
        Try
            ' A 64-bit process reads the 32-bit drivers under Wow6432Node first, then the native
            ' key, so a driver registered in both views is listed twice.
            If (Environment.Is64BitProcess = True) Then      ' si en x64 
                list = Nothing
                key32 = "SOFTWARE\Wow6432Node\ODBC\ODBCINST.INI\ODBC Drivers"
                ' OpenSubKey returns Nothing for a missing key, and the resulting exception is
                ' caught, which skips that key.
                list = Registry.LocalMachine.OpenSubKey(key32).GetValueNames
                For Each monpilote As String In list
                    ' Only drivers whose names begin with "My" are kept; a name shorter than two
                    ' characters makes Substring throw, and the Catch then skips the rest of that
                    ' key.
                    If monpilote.Substring(0, 2) = "My" Then
                        driver.Items.Add(monpilote)
                        Ddriver.Items.Add(monpilote)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' et en x86 
        Try
            ' In a 32-bit process on 64-bit Windows, registry redirection makes this key read the
            ' Wow6432Node view.
            key32 = "SOFTWARE\ODBC\ODBCINST.INI\ODBC Drivers"
            list = Registry.LocalMachine.OpenSubKey(key32).GetValueNames
            For Each monpilote As String In list
                If monpilote.Substring(0, 2) = "My" Then
                    driver.Items.Add(monpilote)
                    Ddriver.Items.Add(monpilote)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Sauve_ini()
        ' OpenMode.Output truncates the file, and file number 1 must not already be open
        ' elsewhere.
        FileOpen(1, COPY_DB, OpenMode.Output)
        ' There are 26 lines in a fixed order with no labels; a value added or moved here must be
        ' added or moved at the same place in Lit_DB.
        PrintLine(1, I_VERSION)
        PrintLine(1, L_host)
        PrintLine(1, L_port)
        PrintLine(1, L_drv)
        PrintLine(1, L_user)
        PrintLine(1, L_pw)
        PrintLine(1, L_db)
        PrintLine(1, L_table)
        PrintLine(1, L_Alldata)
        '     db distante
        PrintLine(1, D_host)
        PrintLine(1, D_port)
        PrintLine(1, D_drv)
        PrintLine(1, D_user)
        PrintLine(1, D_pw)
        PrintLine(1, D_db)
        '
        PrintLine(1, I_NumUD)
        PrintLine(1, I_auto)
        '
        ' lecteur noaa
        PrintLine(1, I_Repert)
        PrintLine(1, I_Data)
        PrintLine(1, I_Alldata)
        PrintLine(1, I_Noaa)
        PrintLine(1, I_MyRep)
        ' minimaxi
        PrintLine(1, I_Minimaxi)
        PrintLine(1, I_altitude)
        PrintLine(1, I_Latitude)
        PrintLine(1, I_Longitude)
        '
        FileClose(1)
    End Sub
    Private Sub Lit_DB()
        Dim Lig As String
        Try
            ' When the settings file cannot be opened, for example on first run, the controls keep
            ' their designer values.
            FileOpen(1, COPY_DB, OpenMode.Input)
        Catch ex As Exception
            Exit Sub
        End Try
        '
        '
        Try
            ' If the file ends early, LineInput throws and reading stops there; values already
            ' read are kept, the rest keep their previous values, and the file is still closed.
            Lig = LineInput(1)
            L_host = LineInput(1)
            L_port = LineInput(1)
            L_drv = LineInput(1)
            L_user = LineInput(1)
            L_pw = LineInput(1)
            L_db = LineInput(1)
            L_table = LineInput(1)
            L_Alldata = LineInput(1)
            '        db distante 
            D_host = LineInput(1)
            D_port = LineInput(1)
            D_drv = LineInput(1)
            D_user = LineInput(1)
            D_pw = LineInput(1)
            D_db = LineInput(1)
            '
            I_NumUD = LineInput(1)
            I_auto = LineInput(1)
            ' lecteur na
            I_Repert = LineInput(1)
            I_Data = LineInput(1)
            I_Alldata = LineInput(1)
            I_Noaa = LineInput(1)
            I_MyRep = LineInput(1)
            I_Minimaxi = LineInput(1)
            I_altitude = LineInput(1)
            I_Latitude = LineInput(1)
            I_Longitude = LineInput(1)


        Catch ex As Exception
        End Try
        FileClose(1)
        ' ecriture dans les champs
        Try
            ' Setting each control fires its TextChanged or SelectedIndexChanged handler, which
            ' writes the same value back into its shared variable.
            host.Text = L_host
            Port.Text = L_port
            ' Pilotes must have filled the list first, since the stored driver name can only be
            ' selected if it is one of the items.
            driver.SelectedItem = L_drv
            user.Text = L_user
            pw.Text = L_pw
            database.Text = L_db
            table.Text = L_table
            '
            Dhost.Text = D_host
            Dport.Text = D_port
            Ddriver.SelectedItem = D_drv
            Duser.Text = D_user
            Dpw.Text = D_pw
            Ddatabase.Text = D_db
            '
            If (I_auto = True) Then
                AutomatiqueToolStripMenuItem.CheckState = CheckState.Checked
                Lance()
                Statut.Visible = True  ' montre statut
                Statut.Text = ""
            Else
                AutomatiqueToolStripMenuItem.CheckState = CheckState.Unchecked
            End If
            ' If the stored minutes fall outside NumUD's Minimum and Maximum, this throws and the
            ' Catch skips every control assignment below.
            NumUD.Value = I_NumUD
            ' donnees 
            LabLData.Text = L_table
            LabLMinimaxi.Text = L_minimaxi
            If (I_Data = True) Then
                DataChk.CheckState = CheckState.Checked
            Else
                DataChk.CheckState = CheckState.Unchecked
            End If
            If (I_Alldata = True) Then
                AlldataChk.CheckState = CheckState.Checked
            Else
                AlldataChk.CheckState = CheckState.Unchecked
            End If
            If (I_Noaa = True) Then
                NOAAChk.CheckState = CheckState.Checked
            Else
                NOAAChk.CheckState = CheckState.Unchecked
            End If
            ' tester Minimaxi
            If (I_Minimaxi = True) Then
                MiniMaxiChk.CheckState = CheckState.Checked
                ' Minimaxi forces the NOAA box on, so loading never leaves Minimaxi checked while
                ' NOAA is unchecked.
                NOAAChk.CheckState = CheckState.Checked     'force NOAA pour acces rep
            Else
                MiniMaxiChk.CheckState = CheckState.Unchecked
            End If
            NomRep.Text = I_Repert
            ' rep My
            RepMy.Text = I_MyRep

        Catch ex As Exception
        End Try
    End Sub
    Private Sub Host_TextChanged(sender As Object, e As EventArgs) Handles host.TextChanged
        ' Each field mirrors into its shared variable on every keystroke, which is what Sauve_ini
        ' saves.
        L_host = host.Text
    End Sub
    Private Sub Port_TextChanged(sender As Object, e As EventArgs) Handles Port.TextChanged
        L_port = Port.Text
    End Sub
    Private Sub User_TextChanged(sender As Object, e As EventArgs) Handles user.TextChanged
        L_user = user.Text
    End Sub
    Private Sub Pw_TextChanged(sender As Object, e As EventArgs) Handles pw.TextChanged
        L_pw = pw.Text
    End Sub
    Private Sub Table_TextChanged(sender As Object, e As EventArgs) Handles table.TextChanged
        L_table = table.Text
        ' les donnees
        LabLData.Text = L_table
        LabLMinimaxi.Text = L_minimaxi
    End Sub
    Private Sub Database_TextChanged(sender As Object, e As EventArgs) Handles database.TextChanged
        L_db = database.Text
    End Sub
    '
    ' DISTANTE
    '
    Private Sub Dhost_TextChanged(sender As Object, e As EventArgs) Handles Dhost.TextChanged
        D_host = Dhost.Text
    End Sub
    Private Sub D_Port_TextChanged(sender As Object, e As EventArgs) Handles Dport.TextChanged
        D_port = Dport.Text
    End Sub
    Private Sub D_user_TextChanged(sender As Object, e As EventArgs) Handles Duser.TextChanged
        D_user = Duser.Text
    End Sub
    Private Sub D_pw_TextChanged(sender As Object, e As EventArgs) Handles Dpw.TextChanged
        D_pw = Dpw.Text
    End Sub
    Private Sub D_database_TextChanged(sender As Object, e As EventArgs) Handles Ddatabase.TextChanged
        D_db = Ddatabase.Text
    End Sub
    '
    ' Gestion bouton 
    '
    Private Sub MonBouton()
        ' bouton works as a toggle: when it is False it becomes True with no other effect; when it
        ' is True it becomes False and Arret stops the timer.
        If (bouton = False) Then     ' Connect  
            bouton = Not (bouton)
            Exit Sub
        End If
        bouton = Not (bouton) ' Deconnect
        Call Arret()
    End Sub
End Class

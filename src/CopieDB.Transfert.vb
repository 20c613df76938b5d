' Copies newer rows between two databases, one table at a time in a fixed order: data, minimaxi,
' alldata, noaa_jour, then noaa_mois. For each enabled table it reads the last L_ and D_
' timestamps, calls the matching InsertionDonnees reader when the L_ side is ahead, then reads the
' timestamps again. The five GlobalVariables.fin flags guard the passes: each step sets its flag
' False while it works and True afterwards. PB2 shows red while a table is being copied and green
' once it is done. Clearing running stops the pass between steps.
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class CopieDB
    Inherits System.Windows.Forms.Form

    Public Sub Transfert()
        Try
            running = True
            ' A pass starts only when all five flags are True. Application.DoEvents lets queued
            ' events run, so a call that begins while an earlier pass is still inside a step finds
            ' one flag False and does nothing.
            If GlobalVariables.fin_1 = True And
                GlobalVariables.fin_2 = True And
                GlobalVariables.fin_3 = True And
                GlobalVariables.fin_4 = True And
                GlobalVariables.fin_5 = True Then
                PB2.Image = My.Resources.led_rouge
                ' The connection is checked before each table, so every step starts on an open
                ' connection.
                If db_D.State <> ConnectionState.Open Then DBase.D_Connexion_DB()
                If I_Data Then
                    GlobalVariables.fin_1 = False
                    Get_last_data()
                    PB2.Image = My.Resources.led_rouge
                    ' This test is strict: when both timestamps are equal, data is not copied. The
                    ' minimaxi and NOAA tests use Not (<), so equal values still call their Lit_
                    ' method.
                    If L_last_tstamp_data > D_last_tstamp_data Then
                        PB2.Image = My.Resources.led_rouge
                        MaJ_Statut("Mise à jour table data ", Color.Red)
                        Application.DoEvents()
                        InsertionDonnees.Lit_data()
                        ' Reading the timestamps again after the insert keeps the L_ and D_ values
                        ' current for the next comparison.
                        Get_last_data()
                    End If
                    PB2.Image = My.Resources.led_vert
                    Application.DoEvents()
                    GlobalVariables.fin_1 = True
                    ' running is checked after each step. If it was cleared during DoEvents, the
                    ' remaining tables are skipped. The flags of the steps already finished are
                    ' back to True, so a later pass can start.
                    If running = False Then Exit Sub
                End If

                If db_D.State <> ConnectionState.Open Then DBase.D_Connexion_DB()
                If I_Minimaxi Then
                    GlobalVariables.fin_2 = False
                    Get_last_minimaxi()
                    PB2.Image = My.Resources.led_rouge
                    If Not (L_last_tstamp_Minimaxi < D_last_tstamp_Minimaxi) Then
                        PB2.Image = My.Resources.led_rouge
                        MaJ_Statut("Mise à jour table minimaxi", Color.Red)
                        Application.DoEvents()
                        InsertionDonnees.Lit_minimaxi()
                        Get_last_minimaxi()
                    End If
                    PB2.Image = My.Resources.led_vert
                    Application.DoEvents()
                    GlobalVariables.fin_2 = True
                    If running = False Then Exit Sub
                End If

                If db_D.State <> ConnectionState.Open Then DBase.D_Connexion_DB()
                If I_Alldata Then
                    GlobalVariables.fin_3 = False
                    Get_last_alldata()
                    PB2.Image = My.Resources.led_rouge
                    If L_last_tstamp_alldata > D_last_tstamp_alldata Then
                        PB2.Image = My.Resources.led_rouge
                        MaJ_Statut("Mise à jour table alldata  ", Color.Red)
                        Application.DoEvents()
                        InsertionDonnees.Lit_alldata()
                        Get_last_alldata()
                    End If
                    PB2.Image = My.Resources.led_vert
                    Application.DoEvents()
                    GlobalVariables.fin_3 = True
                    If running = False Then Exit Sub
                End If

                If db_D.State <> ConnectionState.Open Then DBase.D_Connexion_DB()
                ' The single I_Noaa switch drives both the daily and monthly NOAA tables, guarded
                ' by fin_4 and fin_5.
                If I_Noaa Then
                    GlobalVariables.fin_4 = False
                    Get_last_NOAA_J()
                    PB2.Image = My.Resources.led_rouge
                    If Not (L_last_tstamp_NOAAJour < D_last_tstamp_NOAAJour) Then
                        PB2.Image = My.Resources.led_rouge
                        MaJ_Statut("Mise à jour table noaa_jour  ", Color.Red)
                        Application.DoEvents()
                        InsertionDonnees.Lit_jour()
                        Get_last_NOAA_J()
                        Application.DoEvents()
                    End If
                    Application.DoEvents()
                    GlobalVariables.fin_4 = True
                    If running = False Then Exit Sub
                    ' Unlike the other steps, this monthly step does not set PB2 to red before
                    ' copying.
                    If db_D.State <> ConnectionState.Open Then DBase.D_Connexion_DB()
                    GlobalVariables.fin_5 = False
                    Get_last_NOAA_M()
                    If Not (L_last_tstamp_NOAAMois < D_last_tstamp_NOAAMois) Then
                        MaJ_Statut("Mise à jour table noaa_mois  ", Color.Red)
                        Application.DoEvents()
                        InsertionDonnees.Lit_mois()
                        Get_last_NOAA_M()
                    End If
                    PB2.Image = My.Resources.led_vert
                    Application.DoEvents()
                    GlobalVariables.fin_5 = True
                End If
                ' The green LED and the "Transfert terminé" status are shown even when every I_
                ' switch is off and nothing was copied.
                PB2.Image = My.Resources.led_vert
                MaJ_Statut("Transfert terminé", Color.Green)
                Application.DoEvents()
            End If
            If running = False Then Exit Sub
        Catch ex As Exception
            ' The error is logged and not rethrown, so the caller keeps running. All five flags were
            ' True when the steps began, so they are set back and the next tick transfers again.
            log.Log("transfert." & Now.ToString & vbCr & ex.ToString)
            GlobalVariables.fin_1 = True : GlobalVariables.fin_2 = True : GlobalVariables.fin_3 = True
            GlobalVariables.fin_4 = True : GlobalVariables.fin_5 = True
        End Try
    End Sub

    ''' <summary>
    ''' Stops and disables Timer1, hides the status label, logs the stop time and shows the control
    ''' box again so the form can be closed. It does not change running, so a pass already under way
    ''' carries on.
    ''' </summary>
    Private Sub ArrêtToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArrêtToolStripMenuItem.Click
        Timer1.Stop()
        Statut.Text = "Arrêt "
        Statut.ForeColor = Color.Black
        Timer1.Enabled = False
        Statut.Visible = False
        log.Log("--Arrêt du " & Now.ToString("dd/MM/yyyy HH:mm:ss "))
        Me.ControlBox = True
    End Sub

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' MyBase.Dispose is in the Finally block, so it runs even if disposing components throws.
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

#End Region

End Class

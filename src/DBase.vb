' Manages two ODBC connections, db_L from the L_ settings and db_D from the D_ settings, and holds
' a few formatting helpers. Each connect function returns True at once when its connection is
' already open; otherwise it replaces the object with a new one and opens it. A failed local
' connect logs and shows the connection string with the password masked. A failed remote connect
' logs, then calls essai_reconnect, which restarts work through CopieDB.
Imports System.Data.Odbc
Imports System.Text
Imports System.String
Imports System.Threading
Module DBase

   ''' <summary>
   ''' Close errors are swallowed, so calling this when db_L is Nothing or already closed has no
   ''' visible effect.
   ''' </summary>
   Sub L_DéConnexion_DB()
      Try
         If db_L.State <> ConnectionState.Closed Then
            db_L.Close()
         End If
      Catch ex As System.Exception
      End Try
   End Sub
   ''' <summary>
   ''' Also quiet when D_Connexion_DB has set db_D to Nothing after a failure, since reading State
   ''' then throws into the empty Catch.
   ''' </summary>
   Sub D_DéConnexion_DB()
      Try
         If db_D.State <> ConnectionState.Closed Then
            db_D.Close()
         End If
      Catch ex As System.Exception
      End Try
   End Sub
   ''' <summary>
   ''' Returns True at once if already open; otherwise builds a fresh connection.
   ''' </summary>
   Public Function L_Connexion_DB() As Boolean
      ' If db_L is Nothing, reading State throws; the empty Catch lets control fall through to
      ' build a fresh connection.
      Try
         If db_L.State = ConnectionState.Open Then
            Return True
         End If
      Catch ex As System.Exception
      End Try
      Try
         ' Any earlier object in db_L is replaced, including one that exists but is not open.
         db_L = New OdbcConnection
         ' With an empty password the PWD key is left out of the string entirely.
         If L_pw = "" Then
            db_L.ConnectionString = "Driver={" & L_drv & "}; Server=" & L_host & ";Port=" & L_port & ";Database=" & L_db & ";Uid=" & L_user & ";option=3;"
         Else
            db_L.ConnectionString = "Driver={" & L_drv & "}; Server=" & L_host & ";Port=" & L_port & ";Database=" & L_db & ";Uid=" & L_user & ";PWD=" & L_pw & ";option=3;"
         End If
         db_L.Open()
         ' Do...Loop Until runs its body first, so this sleeps at least 100 ms even when Open has
         ' already returned an open connection.
         Do
            Thread.Sleep(100)
         Loop Until db_L.State = ConnectionState.Open
         Return True
      Catch ex As System.Exception
         ' Masking only matches when the string holds ";PWD=<password>;", that is, when L_pw is
         ' not empty. The log and the message show the masked string.
         log.Log(Now.ToString & "Connection KO, paramètres invalides" & vbCrLf & Strings.Replace(db_L.ConnectionString, ";PWD=" & L_pw & ";", ";PWD=****;") & vbCrLf & ex.ToString)
         MsgBox("Connection KO, paramètres locaux invalides" & vbCrLf & Strings.Replace(db_L.ConnectionString, ";PWD=" & L_pw & ";", ";PWD=****;") & vbCrLf & ex.ToString, MsgBoxStyle.Information, "OK")
         Return False
      End Try
   End Function
   ''' <summary>
   ''' Each UTF-8 byte becomes one character through Chr, so a letter such as é, two bytes in UTF-8,
   ''' yields two characters. An empty input leaves the loop unrun, so the result is Nothing, not an
   ''' empty string.
   ''' </summary>
   Public Function Encode(ByVal strString As String) As String
      Dim binaryString() As Byte
      Dim returnString As String = Nothing

      binaryString = System.Text.Encoding.UTF8.GetBytes(strString)

      For i As Integer = 0 To UBound(binaryString)
         returnString &= Chr(binaryString(i))
      Next

      Return returnString
   End Function
   Public Function D_Connexion_DB() As Boolean
      Try
         If db_D.State = ConnectionState.Open Then
            Return True
         End If
      Catch ex As System.Exception
      End Try
      Try
         db_D = New OdbcConnection
         If D_pw = "" Then
            db_D.ConnectionString = "Driver={" & D_drv & "}; Server=" & D_host & ";Port=" & D_port & ";Database=" & D_db & ";Uid=" & D_user & ";option=3;"
         Else
            db_D.ConnectionString = "Driver={" & D_drv & "}; Server=" & D_host & ";Port=" & D_port & ";Database=" & D_db & ";Uid=" & D_user & ";PWD=" & D_pw & ";option=3;"
         End If
         db_D.Open()
         Do
            Thread.Sleep(100)
         Loop Until db_D.State = ConnectionState.Open
         Return True
      Catch ex As System.Exception
         ' Unlike the local case, the failure is logged before any message and a reconnect through
         ' essai_reconnect is tried first.
         log.Log(Now.ToString & "Connection KO, paramètres invalides" & vbCr & Strings.Replace(db_D.ConnectionString, ";PWD=" & D_pw & ";", ";PWD=****;") & vbCr & ex.ToString)
         If essai_reconnect() Then
            Return True
         End If
         MsgBox("Connection KO, paramètres distants invalides" & vbCr & Strings.Replace(db_D.ConnectionString, ";PWD=" & D_pw & ";", ";PWD=****;") & vbCr & ex.ToString, MsgBoxStyle.Information, "OK")
         db_D = Nothing
         Return False
      End Try
   End Function
   ''' <summary>
   ''' Stops the timer and status display on CopieDB, closes db_D, calls Arret, waits three seconds,
   ''' then calls Lance; the result is set to True on every path.
   ''' </summary>
   Function essai_reconnect() As Boolean
      CopieDB.Timer1.Stop()
      CopieDB.Statut.Text = "Arrêt "
      CopieDB.Statut.ForeColor = Color.Black
      CopieDB.Timer1.Enabled = False
      CopieDB.Statut.Visible = False
      CopieDB.IsRunning(False)
      D_DéConnexion_DB()
      CopieDB.Arret()
      Thread.Sleep(3000)
      CopieDB.Lance()
      essai_reconnect = True
   End Function
   ''' <summary>
   ''' Treats midnight of the given day as W. Europe time and returns it in UTC as yyyyMMddHHmm.
   ''' Midnight on a winter day, offset +1, gives 2300 on the previous day; on a summer day, offset
   ''' +2, it gives 2200. An invalid year, month or day throws from the DateTime constructor.
   ''' </summary>
   Public Function DatTZ2DatUTC(ByVal Annee As Integer, ByVal Mois As Integer, ByVal jour As Integer) As String
      Dim SourceTime As New DateTime(Annee, Mois, jour, 0, 0, 0)
      Dim SourceTimeZone As TimeZoneInfo
      SourceTimeZone = TimeZoneInfo.FindSystemTimeZoneById("W. Europe Standard Time")
      Return TimeZoneInfo.ConvertTimeToUtc(SourceTime, SourceTimeZone).ToString("yyyyMMddHHmm")
   End Function
   ''' <summary>
   ''' Math.Round rounds half to even by default, and the implicit conversion to String follows the
   ''' current culture. So 12.34 gives "12,3" under a comma culture, which Replace turns into
   ''' "12.3"; a whole value such as 5.0 comes out as "5".
   ''' </summary>
   Function VN(ByVal Valeur_A_Valider As Double) As String
      Dim Str As String
      Str = Math.Round(Valeur_A_Valider, 1)
      Return Strings.Replace(Str, ",", ".")
   End Function
End Module

' Declares the program-wide state the other modules read and write. This covers the two ODBC
' connections and their L_/D_ settings, shared commands and readers, file paths under My
' Documents, background workers, and last-seen markers kept once for the L side and once for the D
' side. It also declares the Shell_NotifyIconA entry point, the IconeTray structure passed to it,
' and the mouse-message and flag constants. Only field initializers run here, so every field
' without one starts as Nothing, zero or False until other code sets it.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.ComponentModel

Module Module1
   ''' <summary>
   ''' Starts as "ff"; Log sets it to "a" when writing the log file fails.
   ''' </summary>
   Public ff As String = "ff"

   Public D_NOAA_Mois As String = "noaa_mois"
   Public D_NOAA_Jour As String = "noaa_jour "

   ''' <summary>
   ''' Declared WithEvents so their events can be handled with Handles clauses; each stays Nothing
   ''' until an instance is assigned.
   ''' </summary>
   Public WithEvents Bgw2 As System.ComponentModel.BackgroundWorker
   Public WithEvents Bgw3 As System.ComponentModel.BackgroundWorker
   Public WithEvents Bgw4 As System.ComponentModel.BackgroundWorker
   Public WithEvents Bgw5 As System.ComponentModel.BackgroundWorker

   Public cmd As OdbcCommand
   Public cmd1 As OdbcCommand

   ''' <summary>
   ''' Resolved once, when the module is first used. COPY_LOG and COPY_DB are built from it in that
   ''' same pass, so a later change to COPY_REPERT does not move them.
   ''' </summary>
   Public COPY_REPERT As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
   Public COPY_LOG As String = COPY_REPERT & "\CopyDB.LOG"
   Public COPY_DB As String = COPY_REPERT & "\CopyDB.DB"

   ''' <summary>
   ''' Created here so State can be read before the first connect; the connect functions replace
   ''' these objects rather than reusing them.
   ''' </summary>
   Public db_L As New OdbcConnection
   Public db_D As New OdbcConnection
   Public COPY_INI As String
   Public COPY_SQL As String

   Public QRY_TXT As String
   Public L_table As String
   ''' <summary>
   ''' Settings read by L_Connexion_DB to build the local connection string.
   ''' </summary>
   Public L_pw As String
   Public L_drv As String
   Public L_port As String
   Public L_host As String
   Public L_user As String
   Public L_db As String
   Public L_Alldata As String
   Public L_minimaxi As String = "minimaxi"
   Public I_Latitude As Single
   Public I_Longitude As Single
   Public I_altitude As Integer
   ''' <summary>
   ''' Settings read by D_Connexion_DB in the same way for the remote connection.
   ''' </summary>
   Public D_pw As String
   Public D_drv As String
   Public D_port As String
   Public D_host As String
   Public D_user As String
   Public D_db As String
   Public TstampInit As ULong
   Public Station As String

   Public bouton As Boolean
   Public Ix_auto_start As Boolean
   Public I_auto As Boolean
   Public I_Repert As String
   Public I_MyRep As String
   Public I_NumUD As Short
   Public IconeT As IconeTray
   Public running As Boolean

   Public xInit As Integer
   Public x As Integer

   Public Reader As OdbcDataReader
   Public Reader1 As OdbcDataReader
   Public Reader2 As OdbcDataReader
   Public Const SQL_SUCCESS = 0
   Public Const SQL_FETCH_NEXT = 1
   Public Const AJOUT = 0
   Public Const MODIF = 1
   Public Const SUPPRIME = 2
   Public Const MOUSEMOVE = &H200
   ''' <summary>
   ''' MESSAGE, Icone and TIP are distinct single bits (1, 2, 4), so they can be combined with Or.
   ''' </summary>
   Public Const MESSAGE = &H1
   Public Const Icone = &H2
   Public Const TIP = &H4
   Public Const DOUBLE_CLICK_GAUCHE = &H203
   Public Const BOUTON_GAUCHE_POUSSE = &H201
   Public Const BOUTON_GAUCHE_LEVE = &H202
   Public Const DOUBLE_CLICK_DROIT = &H206
   Public Const BOUTON_DROIT_POUSSE = &H204
   Public Const BOUTON_DROIT_LEVE = &H205
   ''' <summary>
   ''' Bound to the ANSI export; the structure is passed by reference, so the shell reads the
   ''' caller's own copy.
   ''' </summary>
   Public Declare Function Shell_NotifyIcon Lib "shell32" Alias "Shell_NotifyIconA" (ByVal dwMessage As Integer, ByRef pnid As IconeTray) As Boolean

   ''' <summary>
   ''' Fields follow the order Shell_NotifyIcon reads them in, with cbSize carrying the structure's
   ''' size. szTip is marshaled inline and must hold exactly 64 elements when passed.
   ''' </summary>
   Public Structure IconeTray
      Dim cbSize As Integer
      Dim hWnd As Integer
      Dim uID As Integer
      Dim uFlags As Integer
      Dim uCallbackMessage As Integer
      Dim hIcon As Integer
      <VBFixedString(64), System.Runtime.InteropServices.MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> Dim szTip() As Char
   End Structure

   Public Tstamp As ULong
   Public annee As String
   Public mois As String
   ''' <summary>
   ''' Groups one _dir_vent for each of sixteen compass points, each holding a direction label and a
   ''' hit value stored as text.
   ''' </summary>
   Public Structure _Vent
      Dim N As _dir_vent
      Dim NNE As _dir_vent
      Dim NE As _dir_vent
      Dim ENE As _dir_vent
      Dim E As _dir_vent
      Dim ESE As _dir_vent
      Dim SE As _dir_vent
      Dim SSE As _dir_vent
      Dim S As _dir_vent
      Dim SSO As _dir_vent
      Dim SO As _dir_vent
      Dim OSO As _dir_vent
      Dim O As _dir_vent
      Dim ONO As _dir_vent
      Dim NO As _dir_vent
      Dim NNO As _dir_vent
   End Structure
   Public Structure _dir_vent
      Dim direct As String
      Dim hits As String
   End Structure
   ''' <summary>
   ''' These arrays start as Nothing and need ReDim before any element is set.
   ''' </summary>
   Public dir_vent() As _dir_vent
   Public Structure _dirdom
      Dim anneemois As String
      Dim dirdom As String
   End Structure
   Public dir_dom() As _dirdom

   ''' <summary>
   ''' Markers come in L_ and D_ pairs for each data set: data, minimaxi, alldata and the two NOAA
   ''' sets.
   ''' </summary>
   Public L_last_tstamp_data As ULong
   Public D_last_tstamp_data As ULong

   Public L_last_recdateTZ_data As ULong
   Public D_last_recdateTZ_data As ULong

   Public L_last_tstamp_Minimaxi As ULong
   Public D_last_tstamp_Minimaxi As ULong

   Public L_last_recdateTZ_minimaxi As ULong
   Public D_last_recdateTZ_minimaxi As ULong

   Public D_last_tstamp_alldata As ULong
   Public L_last_tstamp_alldata As ULong
   Public D_last_Datetime_alldata As Date
   Public L_last_Datetime_alldata As Date

   Public D_last_tstamp_NOAAJour As ULong
   Public L_last_tstamp_NOAAJour As ULong
   Public D_last_tstamp_NOAAMois As ULong
   Public L_last_tstamp_NOAAMois As ULong
   Public D_last_am_NOAA_m As String
   Public L_last_am_NOAAMois As String
   Public L_last_amj_NOAAJour As String
   Public D_last_amj_NOAA_j As String

   Public Archive As Boolean

   Public JourNoaa_J As String
   Public MoisNoaa_J As String
   Public AnneeNoaa_J As String
   Public DateNoaa_J As String
   Public JourNoaa_M As String
   Public MoisNoaa_M As String
   Public AnneeNoaa_M As String
   Public DateNoaa_M As String

   Public I_VERSION As String = "1.0.0.10"

   Public HOME_REPERT As String

End Module

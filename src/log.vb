' Appends one line to COPY_LOG through file number 3; on any error the write is skipped, the
' result stays True, and ff is set to "a".
Option Strict On
Imports Microsoft.VisualBasic
Module log

   Function Log(ByVal Ligne As String) As Boolean
      On Error GoTo Err_Log
      Log = True
      'ouverture du fichier LOG
      FileOpen(3, COPY_LOG, OpenMode.Append, OpenAccess.Write)
      PrintLine(3, Ligne)
      FileClose(3)
      Exit Function
Err_Log:
      ff = "a"
   End Function
End Module

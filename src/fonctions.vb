''' <summary>
''' Shared helpers: Win32 declarations for Sleep and the message-loop calls with the MSG layout they
''' take, a check that reports an empty setting, appending one line to a log file, and shutting the
''' program down after logging and saving its settings.
''' </summary>
Module Fonctions
    Public Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure

    ''' <summary>
    ''' Fields follow the Win32 MSG structure in order, because it is passed ByRef to the ANSI
    ''' PeekMessage, TranslateMessage and DispatchMessage.
    ''' </summary>
    Public Structure Msg
        Dim hWnd As Integer
        Dim MESSAGE As Integer
        Dim wParam As Integer
        Dim lParam As Integer
        Dim time As Integer
        Dim pt As POINTAPI
    End Structure

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Public Declare Function PeekMessage Lib "user32" Alias "PeekMessageA" (ByRef lpMsg As Msg, ByVal hWnd As Integer, ByVal wMsgFilterMin As Integer, ByVal wMsgFilterMax As Integer, ByVal wRemoveMsg As Integer) As Integer
    Public Declare Function TranslateMessage Lib "user32" (ByRef lpMsg As Msg) As Integer
    Public Declare Function DispatchMessage Lib "user32" Alias "DispatchMessageA" (ByRef lpMsg As Msg) As Integer
    Public tp As New ToolTip

    Function TestConfig(MonParam As String, MonParamx As String) As Boolean
        ' In Visual Basic, Nothing = "" is True, so a missing value is reported like an empty one.
        ' With only an OK button, closing the box also returns OK.
        If MonParam = "" Then
            Dim MsgBoxText As String = "Le paramètre " & vbCr & MonParamx & " n'est pas défini "
            Dim MsgBoxTitle As String = "Erreur Configuration"
            Dim MsgBoxButtons As MessageBoxButtons = MessageBoxButtons.OK
            Dim MsgBoxIcon As MessageBoxIcon = MessageBoxIcon.Error
            Dim DlgResult As DialogResult

            'Display the System.Windows.Forms.MessageBox and set the result.
            DlgResult = MessageBox.Show(MsgBoxText, MsgBoxTitle, MsgBoxButtons, MsgBoxIcon)
            If DlgResult = Windows.Forms.DialogResult.OK Then
                Return False
            End If

        End If
        Return True
    End Function

    Sub Log(Ligne As String, Fichier As String)

        Try
            ' Append creates the file if it is missing. Any failure to open or write drops the
            ' line without notice.
            FileOpen(2, Fichier, OpenMode.Append)
            PrintLine(2, Ligne)
            FileClose(2)
        Catch ex As Exception
        End Try
    End Sub

    Sub Quitte_prog()
        Log("Fin du programme " & Now.ToString("dd/MM/yyyy HH:mm:ss "), COPY_LOG)
        Try
            CopieDB.Sauve_ini()
        Catch ex As Exception

        End Try

        Application.Exit()
        End
    End Sub


End Module

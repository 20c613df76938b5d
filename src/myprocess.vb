Public Class myprocess


    ''' <summary>
    ''' Starts mysql.exe from I_MyRep with a fixed argument string, feeds it the statements of
    ''' I_Repert\fileName1.sql on its standard input and returns. It does not wait for the process
    ''' to end.
    ''' </summary>
    Private Sub OpenWithStartInfo()
        Dim pathCmd As String
        Dim pathFileSql As String
        pathCmd = I_MyRep & "\mysql.exe"
        pathFileSql = I_Repert & "\fileName1.sql"

        Dim startInfo As New ProcessStartInfo(pathCmd)

        Dim arguments As String = "   --no-defaults --host=mysql.nextwab.com --user=db_user --password=PASSWORD --port=42000 --default-character-set=utf8 --comments --database=DB_NAME"

        startInfo.WindowStyle = ProcessWindowStyle.Minimized
        startInfo.UseShellExecute = False
        startInfo.RedirectStandardInput = True

        startInfo.FileName = pathCmd
        startInfo.CreateNoWindow = False
        startInfo.Arguments = arguments


        Dim mysql As Process = Process.Start(startInfo)
        mysql.StandardInput.Write(System.IO.File.ReadAllText(pathFileSql))
        mysql.StandardInput.Close()

    End Sub

    ''' <summary>
    ''' Runs OpenWithStartInfo once.
    ''' </summary>
    Public Shared Sub Main()
        Dim myprocess As New myprocess
        myprocess.OpenWithStartInfo()
    End Sub

End Class

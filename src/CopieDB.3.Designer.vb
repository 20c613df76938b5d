Partial Class CopieDB
    Inherits System.Windows.Forms.Form

    Friend WithEvents CacherToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LogsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VisualiseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EffaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents AProposToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents AideToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents Label17 As Label
    Friend WithEvents D_last_Datetime As TextBox
    Public WithEvents Label19 As Label
    Public WithEvents Label18 As Label
    Friend WithEvents Statut As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents D_LastRecdTZ_Minimaxi As TextBox
    Friend WithEvents Tempo As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents D_LastTS_NOAAJour As TextBox
    Friend WithEvents D_Last_amj_NOAAJour As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents D_LastTS_NOAAMois As TextBox
    Friend WithEvents D_Last_am_NOAAMois As TextBox
    Friend WithEvents Timer2 As Timer
    Friend WithEvents PB2 As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Panel2 As Panel
    Friend WithEvents MiniMaxiChk As CheckBox
    Friend WithEvents NOAAChk As CheckBox
    Friend WithEvents AlldataChk As CheckBox
    Friend WithEvents DataChk As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents SelMy As Button
    Friend WithEvents RepMy As TextBox
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents SelFich As Button
    Friend WithEvents NomRep As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents FolderBrowserDialog2 As FolderBrowserDialog
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label3 As Label

    Public Structure Msg
        Public hWnd As Integer
        Public MESSAGE As Integer
        Public wParam As Integer
        Public lParam As Integer
        Public time As Integer
        Public pt As CopieDB.POINTAPI
    End Structure

    Public Structure POINTAPI
        Public X As Integer
        Public Y As Integer
    End Structure
End Class

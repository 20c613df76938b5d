Imports System.Data.OleDb
Imports System.Threading
Imports System.Net.Mail
Imports System.Data.Common
Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CopieDB
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' contextMenu1 is declared without WithEvents, so no Handles clause can bind to it. Any
    ''' handler written with Handles on the fields below needs their WithEvents keyword kept.
    ''' </summary>
    Private contextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Until they are assigned, these public fields hold their type defaults: False for the
    ''' Booleans, 0 for I_freq, x, myoffset and nb_rows, and Nothing for I_IP and I_VERSION.
    ''' </summary>
    Public I_auto As Boolean
    Public I_Alarme As Boolean
    Public I_Erreur As Boolean
    Public I_Noaa As Boolean
    Public I_Alldata As Boolean
    Public I_Data As Boolean
    Public I_Minimaxi As Boolean
    Public I_IP As String
    Public I_freq As Integer
    Public busy As Boolean
    Public x As Integer
    ''' <summary>
    ''' These are the Win32 PeekMessage remove flags, so the values must stay 0, 1 and 2 to match
    ''' the API. PM_NOYIELD is meant to be combined with PM_REMOVE or PM_NOREMOVE using Or, not
    ''' passed alone.
    ''' </summary>
    Public Const PM_REMOVE As Integer = 1 'Messages are removed from the queue after processing by PeekMessage.
    Public Const PM_NOYIELD As Integer = 2                ' Prevents the system from releasing any thread blocked waiting for an object.
    Public Const PM_NOREMOVE As Integer = 0                ' Messages are not removed from the queue after processing by PeekMessage.

    Public I_VERSION As String
    Dim msg_ As Msg
    Private res As MsgBoxResult
    ''' <summary>
    ''' date2 starts as Date.MinValue, so any real timestamp compares later than it until it is set.
    ''' </summary>
    Private date2 As Date
    ''' <summary>
    ''' champ stays Nothing until it is assigned or ReDim'd, so indexing it first throws
    ''' NullReferenceException.
    ''' </summary>
    Public champ() As String
    Public myoffset As Integer
    Public nb_rows As Integer


    'REQUIRED BY WINDOWS FORM DESIGNER
    Private components As System.ComponentModel.IContainer
#End Region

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

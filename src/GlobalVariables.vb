''' <summary>
''' Holds shared end flags and a status text, reachable without an instance.
''' </summary>
Public Class GlobalVariables
   Public Shared fin_1 As Boolean
   Public Shared fin_2 As Boolean
   Public Shared fin_3 As Boolean
   Public Shared fin_4 As Boolean
   Public Shared fin_5 As Boolean
   Public Shared Statut_Text As String
End Class

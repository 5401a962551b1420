' Stand-in for the maker's error-reporting component, which is not part of this program:
' it shows the report to the user and asks whether to go on.
Public Class clsZallaFenGestioneErrore

   ''' <summary>
   ''' Returns "Y" when the user answers Yes, "N" when No.
   ''' </summary>
   Public Function GestioneErroreRest_Y_N(ByVal Testo As String) As String
      If MsgBox(Testo & vbCr & "Continuare?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Segnalazione errore") = MsgBoxResult.Yes Then Return "Y"
      Return "N"
   End Function

End Class

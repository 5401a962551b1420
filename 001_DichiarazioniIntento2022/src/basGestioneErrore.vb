''' <summary>
''' Reports a runtime error: one specific error number only shows a network or disk warning, while
''' any other is sent, with the program name, stored release and calling place, to an external
''' handler whose yes/no reply is returned as "Y" or "N".
''' </summary>
Module basGestioneErrore

   Public Function GestioneERRORE(ByVal Numero As Integer, ByVal Descrizione As String, ByVal Dadove As String,
                                 Optional ByVal SenzaMessaggio As Boolean = False) As String
      Dim risposta As String = "N"
      Try

         ' For this number, the function returns "N" and does not call the external handler.
         If Numero = -2147467259 Then
            MsgBox("Attenzione il server dati non è più in linea. Il programma verrà chiuso. " &
                   "(" & Dadove & " " & Descrizione & ").", MsgBoxStyle.Exclamation, "Errore di rete o disco")
            risposta = "N"

         Else
            ' The release is read from the application's stored settings, and defaults to "1.0.0"
            ' when no value is stored.
            Dim Gestione As New ZallaFenGestioneErrore.clsZallaFenGestioneErrore
            'Gestisce gli errori
            risposta = Gestione.GestioneErroreRest_Y_N("Programma: DI2022 " & vbCr &
                                                       "Rel.: " & GetSetting("DI2022", "Costanti", "Rel", "1.0.0") & vbCr &
                                                       "GestioneErrore: " & Dadove & vbCr &
                                                           "Errore: " & Numero & ", " & Descrizione & "")

            ' A reply of "N" ends the application at once, and any other reply becomes "Y".
            If risposta = "N" Then
               End
            Else
               risposta = "Y"
            End If


         End If

      Catch ex As Exception
         ' Any exception here leaves the reply at "N".
         MsgBox("Errore imprevisto.", MsgBoxStyle.Critical, "Controllo:")
      End Try

      GestioneERRORE = risposta
   End Function


End Module

Imports System.Windows.Forms
Imports Xunit
Imports RegistrazioneDI2022.WebServiceServizioAttivazioni

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' These tests share the Finestra field and the process-wide console output, and each one answers a
''' real message box, so running them one at a time keeps one test's timer from clicking another
''' test's box.
''' </summary>
Public Class Tests

   ''' <summary>
   ''' Used as the error code for the offline case: both handlers should show a notice beginning
   ''' "Errore di rete o disco" with an OK button and return "N".
   ''' </summary>
   Private Const NonInLinea As Integer = -2147467259
   Private Finestra As String

   ' Presses the button Tasto of the next message box, keeping its title and text in Finestra.
   Private Sub Premi(ByVal Tasto As String)
      ' A Windows Forms timer ticks on the UI message loop, which the modal box keeps pumping, so
      ' Premi must be called before the code that opens the box.
      Dim Orologio As New Timer With {.Interval = 100}
      AddHandler Orologio.Tick,
         Sub()
            ' The first button whose text equals Tasto is clicked; that is how "Yes" or "No" picks
            ' the handler's answer.
            For Each Modulo As Form In Application.OpenForms
               For Each Bottone As Control In Modulo.Controls
                  If Bottone.Text = Tasto Then
                     ' The timer is stopped first, so it presses one box only.
                     Orologio.Stop()
                     ' Finestra ends up as "title: text", which the asserts inspect.
                     Finestra = Modulo.Text & ": " & Modulo.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Modulo)
                     CType(Bottone, Button).PerformClick()
                     Return
                  End If
               Next
            Next
         End Sub
      Orologio.Start()
   End Sub

   <Fact>
   Public Sub ProgrammaAvviatoStampaLaRisposta()
      Dim Uscita As New IO.StringWriter
      Console.SetOut(Uscita)
      Premi("OK")
      ' Main gets the code as a string because it parses it with CInt.
      DichiarazioniIntento2022.basAvvio.Main({CStr(NonInLinea), "Connessione persa", "frmAvvio"})
      ' Trim removes the line break that WriteLine adds.
      Assert.Equal("N", Uscita.ToString().Trim())
      Assert.StartsWith("Errore di rete o disco", Finestra)
   End Sub

   <Fact>
   Public Sub ProgrammaSegnalaErroreERispondeY()
      Premi("Yes")
      Assert.Equal("Y", DichiarazioniIntento2022.basGestioneErrore.GestioneERRORE(5, "Chiamata non valida", "frmDati"))
      Assert.Contains("Programma: DI2022 " & vbCr & "Rel.: 1.0.0" & vbCr & "GestioneErrore: frmDati" & vbCr & "Errore: 5, Chiamata non valida", Finestra)
   End Sub

   <Fact>
   Public Sub DllAvvisaServerNonInLinea()
      Premi("OK")
      Assert.Equal("N", DllStampaModello.basGestioneErrore.GestioneERRORE(NonInLinea, "Connessione persa", "Stampa"))
      Assert.StartsWith("Errore di rete o disco", Finestra)
   End Sub

   <Fact>
   Public Sub DllSegnalaErroreERispondeComeLUtente()
      Premi("Yes")
      Assert.Equal("Y", DllStampaModello.basGestioneErrore.GestioneERRORE(5, "Chiamata non valida", "Stampa"))
      Assert.Contains("Programma: DI2022 DllStampaModello" & vbCr & "Rel.: 1.0.0" & vbCr & "GestioneErrore: Stampa" & vbCr & "Errore: 5, Chiamata non valida", Finestra)
      ' A second Premi is needed because the first timer has already stopped.
      Premi("No")
      Assert.Equal("N", DllStampaModello.basGestioneErrore.GestioneERRORE(5, "Chiamata non valida", "Stampa"))
   End Sub

   <Fact>
   Public Sub VerificaLicenzaConsegnaIlRisultatoOLErrore()
      Dim Letto As String = Nothing
      Dim Gestore As New VerificaLicenzaCompletedEventHandler(Sub(s, e) Letto = e.Result)
      Gestore(Nothing, New VerificaLicenzaCompletedEventArgs({"Attiva"}, Nothing, False, Nothing))
      Assert.Equal("Attiva", Letto)
      Dim Errore As New Exception("Servizio non raggiungibile")
      ' When the args carry an error, reading e.Result throws, with that error as InnerException.
      Dim Lanciata = Assert.ThrowsAny(Of Exception)(Sub() Gestore(Nothing, New VerificaLicenzaCompletedEventArgs(Nothing, Errore, False, Nothing)))
      Assert.Same(Errore, Lanciata.InnerException)
   End Sub

End Class

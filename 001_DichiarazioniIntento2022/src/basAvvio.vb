''' <summary>
''' Prints the answer GestioneERRORE gives for the code, message and source passed as the three
''' command-line arguments.
''' </summary>
Module basAvvio

   Public Sub Main(ByVal Argomenti() As String)
      Console.WriteLine(GestioneERRORE(CInt(Argomenti(0)), Argomenti(1), Argomenti(2)))
   End Sub

End Module

/*
 * Turns an error number, description and source label into a "Y" or "N" answer. One specific
 * number gets an exclamation box about the data server and yields "N". Every other number goes as
 * a multi-line report to an external handler, whose reply sets the result.
 */
using System;
using Microsoft.VisualBasic;
using System.Windows.Forms;

namespace DllStampaModello
{
    internal static class basGestioneErrore
    {
        public static string GestioneERRORE(int Numero, string Descrizione, string Dadove, bool SenzaMessaggio = false)
        {
            // Stays "N" until a call returns, so any exception caught below still yields "N".
            string GestioneERRORE = "N";
            try
            {

                if (Numero == -2147467259)
                {
                    _ = Interaction.MsgBox("Attenzione il server dati non è più in linea. Il programma verrà chiuso. (" + Dadove + " " + Descrizione + ").", MsgBoxStyle.Exclamation, "Errore di rete o disco");
                    GestioneERRORE = "N";
                }
                else
                {

                    ZallaFenGestioneErrore.clsZallaFenGestioneErrore ObjGestioneErroreVAR = new ZallaFenGestioneErrore.clsZallaFenGestioneErrore();
                    // Lines are joined with carriage returns, and the release comes from the
                    // DI2022/Costanti/Rel setting, defaulting to "1.0.0". Any reply other than
                    // exactly "N", null included, becomes "Y".
                    if (ObjGestioneErroreVAR.GestioneErroreRest_Y_N("Programma: DI2022 DllStampaModello" + "\r" + "Rel.: " + Interaction.GetSetting("DI2022", "Costanti", "Rel", "1.0.0") + "\r" + "GestioneErrore: " + Dadove + "\r" + "Errore: " + Numero + ", " + Descrizione) != "N")
                    {
                        GestioneERRORE = "Y";
                    }
                    else

                    {
                        GestioneERRORE = "N";
                    }
                }

            }
            catch (Exception)
            {
                _ = Interaction.MsgBox("Errore imprevisto.", MsgBoxStyle.Critical, "Controllo:");
            }
            return GestioneERRORE;
        }
    }
}

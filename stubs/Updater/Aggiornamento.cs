// Stand-in for the vendor's Updater.Classi.Aggiornamento (outside code no registry serves: its
// update server cannot be had), written from Enc's and LeggiRuolo's frmMain. The latest published
// build is read from a file on this machine: the appSettings key "PercorsoUltimaBuild" of the
// program's .config names it (a path, relative ones from the program's folder; default
// "UltimaBuild.txt" beside the exe); its first line holds the build number. It makes no network
// call. A file that cannot be read throws: the callers show the message.
using System;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Updater.Classi
{
    public class Aggiornamento
    {
        public const string ChiavePercorso = "PercorsoUltimaBuild";

        /// <summary>True when a build newer than <paramref name="build"/> is published; interattivo tells the user.</summary>
        public bool ControllaAggiornamento(int build, bool interattivo)
        {
            string percorso = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings[ChiavePercorso] ?? "UltimaBuild.txt");
            int ultima;
            string riga;
            try
            {
                riga = File.ReadAllLines(percorso).FirstOrDefault() ?? "";
            }
            catch (Exception ex)
            {
                throw new IOException("Impossibile leggere l'ultima build pubblicata da " + percorso + ": " + ex.Message, ex);
            }
            if (!int.TryParse(riga.Trim(), out ultima))
                throw new FormatException("Il file " + percorso + " non contiene un numero di build: '" + riga + "'.");

            bool nuova = ultima > build;
            if (interattivo)
                MessageBox.Show(nuova ? "È disponibile la nuova build " + ultima + " (installata: build " + build + ")."
                                      : "Il programma è aggiornato (build " + build + ").",
                                "Controllo aggiornamenti", MessageBoxButtons.OK, MessageBoxIcon.Information);
            return nuova;
        }
    }
}

using System;
using System.Windows.Forms;
using LicenseManager;
using Backup;
using EncModel.Common;
using Enc.Common;
using Enc.Forms.Enc;

namespace Enc
{
    static class Program
    {
        /// <summary>
        /// Avvio: licenza, configurazione del database, connessione, login. Il login resta la finestra
        /// principale dell'applicazione (nascosto dopo l'accesso, mentre frmMain è aperto).
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            License.Init(ProductInfo.ProductType.EntiNonCommerciali);
            if (!License.Check(EseguiBackup)) return;
            if (!ProductConfiguration.Check()) return;

            // Avviato da un altro prodotto (ProductLink.OpenIfClosed) con la licenza del comune: /L_<NomeComune>.
            string comune = ProductLink.GetParams(ProductLink.CMD_COMANDO_LICENZA);
            if (comune != null) ProductConfiguration.Current.UtilizzaLicenza(comune);
            Declarations.InizializzaConnessioneDatabase();

            RisorseGlobali.frmLogIn = new frmLogIn();
            Application.Run(RisorseGlobali.frmLogIn);
        }

        static void EseguiBackup()
        {
            var frm = new frmBackup();
            frm.Init(ProductInfo.ProductType.EntiNonCommerciali);
            frm.ShowDialog();
        }
    }
}

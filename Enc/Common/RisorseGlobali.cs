using Enc.Forms.Enc;

namespace Enc.Common
{
    public static class RisorseGlobali
    {
        /// <summary>
        /// Il form di login, finestra principale dell'applicazione: nascosto dopo l'accesso, frmMain lo mostra di
        /// nuovo alla disconnessione.
        /// </summary>
        public static frmLogIn frmLogIn;
    }
}

using System.Collections.Generic;
using System.Threading;
using System.Windows.Forms;
using CpsPkcs11;
using TLSi_AssertionLibrary;

namespace TLSi_AssertionLibrary2
{
    /// <summary>
    /// Lecture de la carte Vitale par PC/SC (lecteurs à contact et sans contact).
    /// </summary>
    public class NFCReader
    {
        public enum Statut_Lecteur
        {
            STATUT_NON_PRET = 0,
            STATUT_PRET = 1
        }

        public delegate void CallBack_LireVitale(string lecteur);
        public delegate void CallBack_LireVitaleAPCV(string lecteur);

        /// <summary>Lecteur de la carte connectée, null sans carte.</summary>
        public static string pcsc_card = null;
        /// <summary>Compteur de la dernière carte connectée.</summary>
        public static int compteurCarte = 0;

        public CallBack_LireVitale lireVitale = null;
        public CallBack_LireVitaleAPCV lireVitaleAPCV = null;
        public Form frmSync = null;

        private System.Threading.Timer surveillance = null;
        private readonly HashSet<string> cartesVues = new HashSet<string>();

        public NFCReader()
        {
        }

        public NFCReader(AssertionFactory factory)
        {
        }

        public List<string> GetReadersList()
        {
            return new List<string>(Lecteurs.ListReaders());
        }

        public static Statut_Lecteur updateVitaleStatus(string resVitale, ref string card)
        {
            int compteur;
            if (resVitale != null && Lecteurs.CardPresent(resVitale, out compteur))
            {
                card = resVitale;
                compteurCarte = compteur;
                return Statut_Lecteur.STATUT_PRET;
            }
            card = null;
            return Statut_Lecteur.STATUT_NON_PRET;
        }

        public static Statut_Lecteur get_vitale_status(ref string card)
        {
            return updateVitaleStatus(card, ref card);
        }

        /// <summary>
        /// Surveille les lecteurs : une carte qui arrive est signalée au rappel de lecture
        /// (APCV pour un lecteur sans contact), dans le fil de frmSync s'il est donné.
        /// </summary>
        public void Watch()
        {
            if ((lireVitale == null && lireVitaleAPCV == null) || surveillance != null) return;
            surveillance = new System.Threading.Timer(o => Scruter(), null, 0, 1000);
        }

        private void Scruter()
        {
            foreach (string lecteur in GetReadersList())
            {
                int compteur;
                if (!Lecteurs.CardPresent(lecteur, out compteur))
                {
                    cartesVues.Remove(lecteur);
                    continue;
                }
                if (!cartesVues.Add(lecteur)) continue;
                if (lecteur.Contains("Contactless"))
                {
                    if (lireVitaleAPCV != null) Signaler(lireVitaleAPCV, lecteur);
                }
                else if (lireVitale != null)
                {
                    Signaler(lireVitale, lecteur);
                }
            }
        }

        private void Signaler(System.Delegate rappel, string lecteur)
        {
            if (frmSync != null && frmSync.IsHandleCreated)
                frmSync.BeginInvoke(rappel, lecteur);
            else
                rappel.DynamicInvoke(lecteur);
        }
    }
}

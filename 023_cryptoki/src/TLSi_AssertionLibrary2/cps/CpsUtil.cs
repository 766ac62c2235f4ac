using System.Security.Cryptography.X509Certificates;
using cryptoki;

namespace TLSi_AssertionLibrary2.cps
{
    public static class CpsUtil
    {
        /// <summary>
        /// Slot du lecteur cps_ressource qui porte une carte ; null sans carte.
        /// </summary>
        public static Slot_t getCpsSlot(string cps_ressource)
        {
            if (cps_ressource == null) return null;
            foreach (Slot_t slot in Cryptoki.Instance.GetSlotList(true))
            {
                if (slot.getInformation().Description == cps_ressource.Trim()) return slot;
            }
            return null;
        }

        /// <summary>
        /// Type de la carte : l'unité (OU) du sujet du certificat, "CPS" sans unité.
        /// </summary>
        public static string getCardType(X509Certificate2 cert)
        {
            foreach (string part in cert.SubjectName.Decode(X500DistinguishedNameFlags.UseNewLines).Split('\n'))
            {
                string p = part.Trim();
                if (p.StartsWith("OU=")) return p.Substring(3);
            }
            return "CPS";
        }

        public static void initializeCPS()
        {
            Cryptoki c = Cryptoki.Instance;
        }

        /// <summary>
        /// Redémarre la librairie de la CPS : les sessions ouvertes sont perdues.
        /// </summary>
        public static void reinitializeCPS()
        {
            Cryptoki.Terminer();
            initializeCPS();
        }

        /// <summary>
        /// Libellé du type de carte (codes SESAM-Vitale).
        /// </summary>
        public static string translateCardType(int type)
        {
            switch (type)
            {
                case 0: return "CPS";
                case 1: return "CPF";
                case 2: return "CPE";
                case 3: return "CPA";
                default: return "Inconnu (" + type + ")";
            }
        }
    }
}

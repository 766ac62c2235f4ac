// Stand-in for the card readers of the practice (the CPS reader and the Vitale reader),
// which are devices. Each reader and the card in it are given by an environment variable:
//   LECTEUR_CPS     name of the CPS reader (default "Lecteur CPS")
//   CARTE_CPS       a PKCS#12 file: the CPS card in that reader; the file's password is the
//                   card's secret code. Unset or missing file: no CPS card (the default).
//   LECTEUR_VITALE  name of the Vitale reader (default "Lecteur Vitale")
//   CARTE_VITALE    a text file: the Vitale card in that reader (the SESAM-Vitale engine's stand-in,
//                   stubs/native/fisisv32.c, reads its groups; its line "compteur = n" is the card's
//                   read counter). Unset or missing file: no Vitale card.
using System;
using System.IO;
using System.Security.Cryptography.X509Certificates;

namespace CpsPkcs11
{
    public static class Lecteurs
    {
        public static string LecteurCps
        {
            get { return Environment.GetEnvironmentVariable("LECTEUR_CPS") ?? "Lecteur CPS"; }
        }

        public static string LecteurVitale
        {
            get { return Environment.GetEnvironmentVariable("LECTEUR_VITALE") ?? "Lecteur Vitale"; }
        }

        /// <summary>Fichier PKCS#12 de la CPS insérée, null sans carte.</summary>
        public static string FichierCarteCps
        {
            get
            {
                string f = Environment.GetEnvironmentVariable("CARTE_CPS");
                return (string.IsNullOrEmpty(f) || !File.Exists(f)) ? null : f;
            }
        }

        /// <summary>
        /// Ouvre la CPS (le fichier PKCS#12) avec le code porteur : CryptographicException si le
        /// code est faux.
        /// </summary>
        public static X509Certificate2 OuvrirCarteCps(string fichier, string code)
        {
            return new X509Certificate2(fichier, code, X509KeyStorageFlags.Exportable);
        }

        /// <summary>Compteur de la carte Vitale insérée, -1 sans carte.</summary>
        public static int CompteurCarteVitale
        {
            get
            {
                string f = Environment.GetEnvironmentVariable("CARTE_VITALE");
                if (string.IsNullOrEmpty(f) || !File.Exists(f)) return -1;
                foreach (string ligne in File.ReadAllLines(f))
                {
                    string[] l = ligne.Split('=');
                    int c;
                    if (l.Length == 2 && l[0].Trim() == "compteur" && int.TryParse(l[1].Trim(), out c)) return c;
                }
                return 0;
            }
        }

        /// <summary>PC/SC : lecteurs reliés au poste.</summary>
        public static string[] ListReaders()
        {
            return new[] { LecteurCps, LecteurVitale };
        }

        /// <summary>PC/SC : une carte est-elle dans ce lecteur ? (compteur de la Vitale, 0 pour la CPS)</summary>
        public static bool CardPresent(string lecteur, out int compteur)
        {
            compteur = 0;
            if (lecteur == LecteurCps) return FichierCarteCps != null;
            if (lecteur == LecteurVitale && CompteurCarteVitale >= 0)
            {
                compteur = CompteurCarteVitale;
                return true;
            }
            return false;
        }
    }
}

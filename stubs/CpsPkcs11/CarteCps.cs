// Stand-in for the CPS card's content as the SESAM-Vitale engine reads it (stubs/native/fisisv32.c
// calls it, and has the card sign): the card is the PKCS#12 file of Lecteurs.cs, opened with the code
// given as Pkcs11.C_Login opens it. The content is the subject of the card's certificate:
//   CN           the national identification: its type (first character), then the number, key last
//   SN, G        the holder's name and given name; T (title) the civility code
//   OU           the type of card: CPS, CPF, CPE or CPA (CpsUtil.translateCardType's codes 0 to 3)
//   description  one per situation, in order: the situation's fields from the mode of practice to the
//                lot habilitation (022's structures_publiques_cps, CPS_MODE_EXERCICE .. CPS_HABILITATION_LOT),
//                separated by ';'
using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;

namespace CpsPkcs11
{
    public static class CarteCps
    {
        private static readonly string[] types = { "CPS", "CPF", "CPE", "CPA" };

        /// <summary>
        /// null sans carte, "" si le code est faux ; sinon le porteur (type de carte, type
        /// d'identification, numéro, clé, civilité, nom, prénom, catégorie) séparé par des
        /// tabulations, puis une ligne par situation.
        /// </summary>
        public static string Lire(string code)
        {
            X509Certificate2 cert;
            int r = Ouvrir(code, out cert);
            if (r != 0) return r < 0 ? null : "";
            string cn = "", sn = "", g = "", t = "", ou = "CPS";
            var situations = new List<string>();
            foreach (string ligne in cert.SubjectName.Decode(X500DistinguishedNameFlags.UseNewLines | X500DistinguishedNameFlags.DoNotUseQuotes).Split('\n'))
            {
                int egal = ligne.IndexOf('=');
                if (egal < 0) continue;
                string v = ligne.Substring(egal + 1).Trim();
                switch (ligne.Substring(0, egal).Trim())
                {
                    case "CN": cn = v; break;
                    case "SN": sn = v; break;
                    case "G": g = v; break;
                    case "T": t = v; break;
                    case "OU": ou = v; break;
                    case "OID.2.5.4.13": situations.Add(v); break;
                }
            }
            string numero = cn.Length > 1 ? cn.Substring(1) : "";
            var porteur = new[] { Array.IndexOf(types, ou).ToString(), cn.Length > 0 ? cn.Substring(0, 1) : "", numero,
                                  numero.Length > 0 ? numero.Substring(numero.Length - 1) : "", t, sn, g, "" };
            var texte = new StringBuilder(string.Join("\t", porteur));
            foreach (string s in situations) texte.Append('\n').Append(s);
            return texte.ToString();
        }

        /// <summary>
        /// La signature (RSA, SHA-256, PKCS#1 v1.5) du texte par la clé de la carte, en base 64 ;
        /// null sans carte ou si le code est faux.
        /// </summary>
        public static string Signer(string code, string texte)
        {
            X509Certificate2 cert;
            if (Ouvrir(code, out cert) != 0) return null;
            using (RSA cle = cert.GetRSAPrivateKey())
            {
                return Convert.ToBase64String(cle.SignData(Encoding.UTF8.GetBytes(texte), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1));
            }
        }

        // -1 sans carte, 1 code faux, 0 carte ouverte.
        private static int Ouvrir(string code, out X509Certificate2 cert)
        {
            cert = null;
            string f = Lecteurs.FichierCarteCps;
            if (f == null) return -1;
            try
            {
                cert = Lecteurs.OuvrirCarteCps(f, code);
            }
            catch (CryptographicException)
            {
                return 1;
            }
            return 0;
        }
    }
}

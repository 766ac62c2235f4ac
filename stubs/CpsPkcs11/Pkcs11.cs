// Stand-in for the CPS card's PKCS#11 library (the card middleware), which drives a device.
// It answers the PKCS#11 calls that the cryptoki wrapper makes, with the return codes of the
// standard, over the readers of Lecteurs.cs: one slot per reader, a token in the CPS slot when
// a CPS card is inserted. Logging in opens the card's PKCS#12 file with the code given (a wrong
// code gives CKR_PIN_INCORRECT); signing uses the card's private key (RSA, SHA-256, PKCS#1 v1.5).
// Removing the card (CARTE_CPS unset or changed) closes the sessions opened on it.
using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;

namespace CpsPkcs11
{
    public static class Pkcs11
    {
        public const uint CKR_OK = 0x00;
        public const uint CKR_SLOT_ID_INVALID = 0x03;
        public const uint CKR_DEVICE_REMOVED = 0x32;
        public const uint CKR_PIN_INCORRECT = 0xA0;
        public const uint CKR_SESSION_HANDLE_INVALID = 0xB3;
        public const uint CKR_TOKEN_NOT_PRESENT = 0xE0;
        public const uint CKR_USER_NOT_LOGGED_IN = 0x101;
        public const uint CKR_CRYPTOKI_NOT_INITIALIZED = 0x190;

        public const uint CKF_TOKEN_PRESENT = 0x1;
        public const uint CKF_REMOVABLE_DEVICE = 0x2;
        public const uint CKF_HW_SLOT = 0x4;

        public const uint CKS_RO_PUBLIC_SESSION = 0;
        public const uint CKS_RO_USER_FUNCTIONS = 1;

        public const uint CKO_CERTIFICATE = 1;

        private class Session
        {
            public uint slot;
            public string carte;            // fichier de la carte à l'ouverture
            public X509Certificate2 cert;   // chargé au login
        }

        private static bool initialise;
        private static uint prochaineSession = 1;
        private static readonly Dictionary<uint, Session> sessions = new Dictionary<uint, Session>();

        public static uint C_Initialize()
        {
            initialise = true;
            return CKR_OK;
        }

        public static uint C_Finalize()
        {
            sessions.Clear();
            initialise = false;
            return CKR_OK;
        }

        public static uint C_GetSlotList(bool tokenPresent, out uint[] slots)
        {
            slots = new uint[0];
            if (!initialise) return CKR_CRYPTOKI_NOT_INITIALIZED;
            var liste = new List<uint>();
            string[] lecteurs = Lecteurs.ListReaders();
            for (uint i = 0; i < lecteurs.Length; i++)
            {
                int c;
                if (!tokenPresent || Lecteurs.CardPresent(lecteurs[i], out c)) liste.Add(i);
            }
            slots = liste.ToArray();
            return CKR_OK;
        }

        public static uint C_GetSlotInfo(uint slot, out string description, out uint flags)
        {
            description = null;
            flags = 0;
            if (!initialise) return CKR_CRYPTOKI_NOT_INITIALIZED;
            string[] lecteurs = Lecteurs.ListReaders();
            if (slot >= lecteurs.Length) return CKR_SLOT_ID_INVALID;
            int c;
            description = lecteurs[slot];
            flags = CKF_REMOVABLE_DEVICE | CKF_HW_SLOT;
            if (Lecteurs.CardPresent(description, out c)) flags |= CKF_TOKEN_PRESENT;
            return CKR_OK;
        }

        public static uint C_OpenSession(uint slot, out uint hSession)
        {
            hSession = 0;
            if (!initialise) return CKR_CRYPTOKI_NOT_INITIALIZED;
            string[] lecteurs = Lecteurs.ListReaders();
            if (slot >= lecteurs.Length) return CKR_SLOT_ID_INVALID;
            // Seul le lecteur CPS porte un jeton PKCS#11.
            if (lecteurs[slot] != Lecteurs.LecteurCps || Lecteurs.FichierCarteCps == null) return CKR_TOKEN_NOT_PRESENT;
            hSession = prochaineSession++;
            sessions[hSession] = new Session { slot = slot, carte = Lecteurs.FichierCarteCps };
            return CKR_OK;
        }

        public static uint C_CloseSession(uint hSession)
        {
            return sessions.Remove(hSession) ? CKR_OK : CKR_SESSION_HANDLE_INVALID;
        }

        private static uint Trouver(uint hSession, out Session s)
        {
            if (!sessions.TryGetValue(hSession, out s)) return CKR_SESSION_HANDLE_INVALID;
            if (Lecteurs.FichierCarteCps != s.carte)
            {
                // carte retirée ou changée : la session est perdue
                sessions.Remove(hSession);
                s = null;
                return CKR_DEVICE_REMOVED;
            }
            return CKR_OK;
        }

        public static uint C_GetSessionInfo(uint hSession, out uint state)
        {
            Session s;
            state = CKS_RO_PUBLIC_SESSION;
            uint rv = Trouver(hSession, out s);
            if (rv != CKR_OK) return rv;
            state = s.cert != null ? CKS_RO_USER_FUNCTIONS : CKS_RO_PUBLIC_SESSION;
            return CKR_OK;
        }

        public static uint C_Login(uint hSession, string pin)
        {
            Session s;
            uint rv = Trouver(hSession, out s);
            if (rv != CKR_OK) return rv;
            try
            {
                s.cert = Lecteurs.OuvrirCarteCps(s.carte, pin);
            }
            catch (CryptographicException)
            {
                return CKR_PIN_INCORRECT;
            }
            return CKR_OK;
        }

        public static uint C_Logout(uint hSession)
        {
            Session s;
            uint rv = Trouver(hSession, out s);
            if (rv != CKR_OK) return rv;
            if (s.cert == null) return CKR_USER_NOT_LOGGED_IN;
            s.cert = null;
            return CKR_OK;
        }

        /// <summary>
        /// C_FindObjectsInit/C_FindObjects/C_GetAttributeValue(CKA_VALUE) for one object of the
        /// class given: the card holds its certificate (any label); value stays null otherwise.
        /// </summary>
        public static uint C_GetObjectValue(uint hSession, uint classe, string label, out byte[] value)
        {
            Session s;
            value = null;
            uint rv = Trouver(hSession, out s);
            if (rv != CKR_OK) return rv;
            if (s.cert == null) return CKR_USER_NOT_LOGGED_IN;
            if (classe == CKO_CERTIFICATE) value = s.cert.RawData;
            return CKR_OK;
        }

        /// <summary>C_SignInit(CKM_SHA256_RSA_PKCS) then C_Sign.</summary>
        public static uint C_Sign(uint hSession, byte[] data, out byte[] signature)
        {
            Session s;
            signature = null;
            uint rv = Trouver(hSession, out s);
            if (rv != CKR_OK) return rv;
            if (s.cert == null) return CKR_USER_NOT_LOGGED_IN;
            using (RSA cle = s.cert.GetRSAPrivateKey())
            {
                signature = cle.SignData(data, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
            }
            return CKR_OK;
        }
    }
}

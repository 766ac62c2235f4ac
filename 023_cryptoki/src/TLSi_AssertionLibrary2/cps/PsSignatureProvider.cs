using System.Security.Cryptography.X509Certificates;
using cryptoki;
using TLSi_AssertionLibrary;

namespace TLSi_AssertionLibrary2.cps
{
    /// <summary>
    /// État de la session ouverte sur la CPS.
    /// </summary>
    public enum SessionStatus
    {
        PasDeSession,
        SessionOuverte,
        PinActif,
        PinFaux
    }

    /// <summary>
    /// Signature des assertions PS par la CPS, au travers d'une session PKCS #11.
    /// </summary>
    public class PsSignatureProvider
    {
        private readonly bool assertionNiveau1;
        private Session session = null;
        private SessionStatus etat = SessionStatus.PasDeSession;
        private string codePorteur = null;

        public PsSignatureProvider(bool isLevel1Assertion)
        {
            assertionNiveau1 = isLevel1Assertion;
        }

        public X509Certificate2 Certificat { get; private set; }

        /// <summary>
        /// Une carte retirée ferme la session : l'état redevient PasDeSession.
        /// </summary>
        public SessionStatus EtatSession
        {
            get
            {
                if (session != null && !session.estOuverte())
                {
                    session = null;
                    etat = SessionStatus.PasDeSession;
                }
                return etat;
            }
        }

        /// <summary>
        /// Ouvre une session sur la CPS du lecteur cps_ressource ; false sans CPS.
        /// Une session encore ouverte est gardée. Si la carte a été changée après un code
        /// accepté, la nouvelle session est ouverte avec ce code et la carte PS est relue.
        /// </summary>
        public bool InitializeSignatureProvider(AssertionFactory factory, string cps_ressource)
        {
            if (EtatSession != SessionStatus.PasDeSession) return true;

            Slot_t slot = CpsUtil.getCpsSlot(cps_ressource);
            if (slot == null) return false;
            session = slot.openSession();
            if (session == null) return false;
            etat = SessionStatus.SessionOuverte;

            if (codePorteur != null)
            {
                loginToSession(codePorteur);
                if (etat == SessionStatus.PinActif) factory.relectureCartePs(codePorteur);
            }
            return true;
        }

        public void loginToSession(string codePin)
        {
            if (EtatSession == SessionStatus.PasDeSession) return;
            uint rv = session.login(codePin);
            if (rv == Session.CKR_OK)
            {
                etat = SessionStatus.PinActif;
                codePorteur = codePin;
                Certificat = new X509Certificate2(session.getValue(CryptokiClass.CKO_CERTIFICATE, null));
            }
            else if (rv == Session.CKR_PIN_INCORRECT)
            {
                etat = SessionStatus.PinFaux;
                codePorteur = null;
            }
        }

        public void disposeSession()
        {
            if (session != null)
            {
                if (session.estConnecte()) session.logout();
                session.close();
            }
            session = null;
            etat = SessionStatus.PasDeSession;
        }

        public byte[] getValueFromAttributeSession(CryptokiClass classe, string label)
        {
            if (EtatSession == SessionStatus.PasDeSession) return null;
            return session.getValue(classe, label);
        }

        /// <summary>
        /// Signe les données par la clé de la CPS ; null si le code n'a pas été accepté.
        /// </summary>
        public byte[] signer(byte[] donnees)
        {
            if (EtatSession != SessionStatus.PinActif) return null;
            return session.sign(donnees);
        }
    }
}

/*
 * Builds, caches and reloads SAML assertions for a CPS card, a Vitale card and an APCV variant,
 * and checks that those cards are present before it reuses anything. The constructor starts an
 * NFCReader watcher. initialize_cps_signature or initialize_assertions then store the reader
 * resources and set up the PsSignatureProvider. The MustRegenerate* methods and
 * chargerAncienneAssertionPS load the XML files from the TLSI folder under the startup path and
 * raise the generationAssertion* flags. The AssertionPS, AssertionVitale and AssertionAPCV getters
 * read those flags, rebuild and save when a flag is set, then clear it. Vitale checks go through
 * the native LireCompteurCarte call until a PC/SC fallback sets utilise_pcsc.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Xml.Linq;
using System.Security.Cryptography.X509Certificates;
using System.IO;
using System.Reflection;
using TLSi_AssertionLibrary2.cps;
using cryptoki;
using TLSi_AssertionLibrary2;

namespace TLSi_AssertionLibrary
{
    /// <summary>
    /// Usine à assertion pour TLS-i 
    /// </summary>
    public class AssertionFactory
    {


        /// <summary>
        /// Native call into lcc.DLL that fills a card counter, a presence state and a voltage state
        /// through its ref arguments; every call in this class passes coupler number 2.
        /// </summary>
        [DllImport("lcc.DLL")]
        public static extern int LireCompteurCarte(
            string NomRessourceLecteur,
            short NumCoupleur,
            ref Int32 pValueCompteur,
            ref Int32 pEtatPresence,
            ref Int32 pEtatTension
        );


        /// <summary>
        /// The last three members are aliases, so CPS_ABSENT equals CPS_NON_PRESENTE and
        /// CPS_INSERTED_CODE_OK equals CPS_ACTIVE, and a switch cannot list both names of a pair as
        /// separate cases.
        /// </summary>
        public enum CPS_Status
        {
            CPS_UNDEFINED = 0,
            CPS_NON_PRESENTE = 1,
            CPS_CHANGED = 2,
            CPS_ACTIVE = 3,
            CPS_FALSE_CODE = 4,
            // noms lus par les appelants
            CpsStatusNotUsed = CPS_UNDEFINED,
            CPS_ABSENT = CPS_NON_PRESENTE,
            CPS_INSERTED_CODE_OK = CPS_ACTIVE
        };

        /// <summary>
        /// Statut rendu par initialiserCarteVitale, sous le nom que lisent les appelants.
        /// </summary>
        public enum Statut_Lecteur
        {
            /// <summary>
            /// Values are taken from NFCReader.Statut_Lecteur, so a cast between the two enums
            /// keeps its meaning.
            /// </summary>
            STATUT_NON_PRET = NFCReader.Statut_Lecteur.STATUT_NON_PRET,
            CarteLue = NFCReader.Statut_Lecteur.STATUT_PRET
        };

        /// <summary>
        /// Set by MustRegenerateCpsAssertion, chargerAncienneAssertionPS or a level 1 request, and
        /// cleared by the AssertionPS getter after it rebuilds.
        /// </summary>
        private bool generationAssertionPS;
        private bool generationAssertionVitale;
        private bool generationAssertionAPCV;
        /// <summary>
        /// Never assigned in this class; the getters pass the UTC one to SamlAssertion.build and
        /// copy the local one into tempsAssertionPS, so callers must set both before reading an
        /// assertion that needs rebuilding.
        /// </summary>
        public static DateTime tempsGenerationAdr;
        public static DateTime tempsGenerationAdrUTC;

        /// <summary>
        /// Created lazily and then reused, so the constructor flag passed on first creation stays
        /// in effect for every later call.
        /// </summary>
        private PsSignatureProvider psSignProv = null;
        private NFCReader.Statut_Lecteur vitale_status = NFCReader.Statut_Lecteur.STATUT_NON_PRET;
        private DateTime tempsAssertionPS;
        private DateTime tempsAssertionVitale;

		/// <summary>
		/// Cached assertion documents, either loaded from disk or freshly built; the getters return
		/// them even when no rebuild was needed.
		/// </summary>
		private XDocument assertion;
		private XDocument assertionVitale;
		private XDocument assertionAPCV;

        private bool utilise_une_assertion_vitale = false;
        /// <summary>
        /// Becomes true once initialiserCarteVitale falls back to PC/SC and reports a ready card;
        /// nothing here resets it, and it switches both Vitale tests to the PC/SC path.
        /// </summary>
        private bool utilise_pcsc = false;

        /// <summary>
        /// Counter value recorded when the patient was chosen; Vitale tests compare the live
        /// counter against it.
        /// </summary>
        private int compteur_carte_vitale;
        private string cps_id;
        private string vitale_id;

        public string cps_ressource;
        public string vitale_ressource;

        public NFCReader cardReader = null;

        private CPS_Status cpsStatus;

        public delegate void relectureCartePsCallback(string cpsResource, string vitaleResource, string codePin);
        public relectureCartePsCallback relectureCartePsCallbackPtr = null;
        /// <summary>
        /// Default validity windows in seconds (3600 is one hour, 1200 is twenty minutes), copied
        /// into the public validity properties by the constructor.
        /// </summary>
        private static double DELAI_VALIDITE_ASSERTION_PS = 3600;
        private static double DELAI_VALIDITE_ASSERTION_VITALE = 1200;
        #region constructeurs


        /// <summary>
        /// AssertionFactory()
        /// </summary>
        public AssertionFactory(NFCReader.CallBack_LireVitaleAPCV lireAPCV = null, System.Windows.Forms.Form frmSync = null, NFCReader.CallBack_LireVitale lireVitale = null)
		{
            // The level flags for Vitale and APCV are left at their default of false.
            generationAssertionPS = false;
			assertion = null;
            AttributeStatementPS = null;
            AttributeStatementVitale = null;
            AttributeStatementAPCV = null;
            ValiditeAssertionPS = DELAI_VALIDITE_ASSERTION_PS;
            ValiditeAssertionVitale = DELAI_VALIDITE_ASSERTION_VITALE;
            avecSignatureVitale = false;
            relectureCartePsCallbackPtr = null;

            // A failure to create or start the NFCReader is swallowed, so cardReader may stay null
            // or be only partly configured.
            try
            {
                // The reader receives this factory as a back reference before its callbacks and
                // form are assigned, and Watch is only called afterwards.
                this.cardReader = new NFCReader(this);
                this.cardReader.lireVitaleAPCV = lireAPCV;
                this.cardReader.lireVitale = lireVitale;                
                this.cardReader.frmSync = frmSync;
                this.cardReader.Watch();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Forwards the stored CPS and Vitale resource names with the given PIN to the registered
        /// callback, and does nothing when no callback is set.
        /// </summary>
        public void relectureCartePs(string codePorteur)
        {
            if (relectureCartePsCallbackPtr != null)
            {
                relectureCartePsCallbackPtr(cps_ressource, vitale_ressource, codePorteur);
            }
        }
        #endregion

        #region methodes publiques       
        /// <summary>
        /// Initialise une session de signature
        /// </summary>
        /// <param name="cps_ressource">Nom de la ressource du lecteur CPS</param>
        /// <param name="vitale_ressource">Nom de la ressource de la carte Vitale</param>
        /// <param name="codePin">Code secret de la CPS</param>
        /// <param name="cps_slot_id">Numéro de slot du lecteur CPS</param>
        /// <param name="vitale_slot_id">Numéro de slot du lecteur Vitale</param>
        /// <returns>true si la signature est initialisée, 
        /// false si la signature n'a pas pu être initialisée
        /// (CPS absente ou code pin faux)
        /// </returns>
        /// 
        public bool initialize_cps_signature(string cps_ressource, string vitale_ressource, int cps_slot_id, int vitale_slot_id, string codePin)
        {
			// Probes the Vitale reader first, which may switch the class to PC/SC; the counter it
			// reads is discarded here.
			int ctrCarteTmp = 0;
            vitale_status = initialiserCarteVitale(vitale_ressource, ref ctrCarteTmp);
			this.cps_ressource = cps_ressource;

            if (psSignProv == null)
            {
                psSignProv = new PsSignatureProvider(false);               
            }
            // When the provider cannot bind to the CPS resource, false is returned before any PIN
            // is presented.
            if (!psSignProv.InitializeSignatureProvider(this, cps_ressource))
            {
                return false;
            }                
            // The login result is not part of the return value; CpsStatus reads the session state
            // afterwards to tell an active PIN from a wrong one.
            psSignProv.loginToSession(codePin);
                    
            return true;
        }


        /// <summary>
        /// Returns null until a provider has been created by one of the initialisation methods.
        /// </summary>
        public X509Certificate2 getSignatureCertificate()
        {
            if (psSignProv == null) return null;
            return psSignProv.Certificat;
        }

        /// <summary>
        /// Lists the descriptions of card slots that are not "PSS Reader" slots and hold no token.
        /// For example, a PSS Reader, a slot with a card and an empty slot give a single entry, the
        /// empty one.
        /// </summary>
        public List<string> getVitaleList()
        {
            Cryptoki c = Cryptoki.Instance;
            List<string> list = new List<string>();

            List<Slot_t> list_slot = c.GetSlotList(false);
            if (list_slot.Count == 0)
            {
                return list;
            }

            for (int i = 0; i < list_slot.Count; i++)
            {
                Slot_t.SlotInfo slotInfo = list_slot[i].getInformation();
                if (slotInfo.Description.Contains("PSS Reader")) continue;
                bool present = ((slotInfo.Flags & Slot_t.SlotFlag.TokenPresent) == Slot_t.SlotFlag.TokenPresent);
                if (present == true) continue; //si la vitale est inserée, son lecteur ne doit pas être dans la liste
                list.Add(slotInfo.Description);
            }
            return list;
        }

        // détermine le statut de la CPS
        public CPS_Status CpsStatus()
        {
            // Without a provider the status is CPS_UNDEFINED, which MustRegenerateCpsAssertion
            // treats as a reason to rebuild.
            if (psSignProv != null)
            {
                if (psSignProv.EtatSession == SessionStatus.PinActif)
                    return CPS_Status.CPS_ACTIVE;
                else if (psSignProv.EtatSession == SessionStatus.PinFaux)
                    return CPS_Status.CPS_FALSE_CODE;
                else
                {
                    // When the session is neither active nor rejected, a missing CPS slot means
                    // the card was removed, and a slot that is still found is reported as
                    // CPS_CHANGED.
                    Slot_t cpsSlot = CpsUtil.getCpsSlot(cps_ressource);
                    if (cpsSlot == null)
                    {
                        return CPS_Status.CPS_NON_PRESENTE;
                    }
                    return CPS_Status.CPS_CHANGED;
                }
            }
            return CPS_Status.CPS_UNDEFINED;
        }

		/// <summary>
		/// Returns STATUT_PRET after a successful native read without looking at the presence
		/// value, and stores the native counter in compteur.
		/// </summary>
		public NFCReader.Statut_Lecteur initialiserCarteVitale(string resVitale, ref int compteur)
		{
			// si la carte Vitale était présente avant la fermeture de l'application,
			// l'appel à la DLL Vitale plante
            try
            {
				int retour;
				Int32 ctr = 0;
				Int32 pres = 0;
				Int32 tens = 0;
				// A return of 16 with all three outputs at 255 is treated as a failed native call;
				// that case, like an exception, falls back to NFCReader's PC/SC status, and only a
				// ready result turns on utilise_pcsc.
				retour = LireCompteurCarte(resVitale, 2, ref ctr, ref pres, ref tens);
				// si l'initialisation ne fonctionne pas du premier coup
				// (après fermeture système) elle doit marcher au second appel

				if (retour == 16 && ctr == 255 && pres == 255 && tens == 255)
				{
					// plantage
					NFCReader.Statut_Lecteur retVal = NFCReader.updateVitaleStatus(resVitale, ref NFCReader.pcsc_card);
					if (retVal == NFCReader.Statut_Lecteur.STATUT_PRET) utilise_pcsc = true;
					return retVal;
				}
				compteur = ctr;
			}
            catch (System.Exception ) 
            {
				// In the exception path the counter comes from NFCReader.compteurCarte instead of
				// the native read.
				compteur = NFCReader.compteurCarte;
				NFCReader.Statut_Lecteur retVal = NFCReader.updateVitaleStatus(resVitale, ref NFCReader.pcsc_card);
				if (retVal == NFCReader.Statut_Lecteur.STATUT_PRET) utilise_pcsc = true;
				return retVal;
			}
            return NFCReader.Statut_Lecteur.STATUT_PRET;
 
        }

        /// <summary>
        /// Once PC/SC is in use, the status comes from the PC/SC card and is also stored in
        /// vitale_status; otherwise the native counter test decides.
        /// </summary>
        public NFCReader.Statut_Lecteur tester_carte_vitale(string resVitale, int ancien_compteur)
        {
            if (utilise_pcsc)
            {
                vitale_status = NFCReader.get_vitale_status(ref NFCReader.pcsc_card);
                return vitale_status;
            }
            else
            {
				if( TestCarteVitale_Standard(resVitale, ancien_compteur) )
					return NFCReader.Statut_Lecteur.STATUT_PRET;
				else
                return NFCReader.Statut_Lecteur.STATUT_NON_PRET;
            }
        }

		/// <summary>
		/// Initialise toutes les assertions
		/// cps_ressource should be something like "Spring Card (Gemplus GemCore Pos SAM 0)"
		/// vitale_ressource should be something like "Spring Card (Gemplus GemCore Pos 0)"
		/// </summary>
		/// <param name="cps_ressource"></param>
		/// <param name="vitale_ressource"></param>
		/// <param name="cps_id"></param>
		/// <param name="vitale_id"></param>
		/// <param name="isLevel1Assertion"></param>
		/// <param name="compteur"></param>
		/// <param name="cps_slot_id"></param>
		/// <param name="vitale_slot_id"></param>
		/// <param name="utilise_une_assertion_vitale"></param>
		/// <param name="cpsStatus"></param>
		/// <param name="utilise_une_assertion_apcv"></param>
		/// <returns></returns>
		public bool initialize_assertions(bool isLevel1Assertion, string cps_id,
                                          string vitale_id, ref int compteur,
                                          bool utilise_une_assertion_vitale,
                                          string cps_ressource,string vitale_ressource,
                                          int cps_slot_id, int vitale_slot_id,                                           
                                          CPS_Status cpsStatus = CPS_Status.CPS_UNDEFINED,
										  bool utilise_une_assertion_apcv = false)
        {
            // Stores the identifiers, resources and caller-supplied CPS status that the
            // MustRegenerate* methods and the getters read later.
            this.cps_id = cps_id;
            this.vitale_id = vitale_id;
            this.cps_ressource = cps_ressource;
            this.vitale_ressource = vitale_ressource;
            this.utilise_une_assertion_vitale = utilise_une_assertion_vitale;
            this.cpsStatus = cpsStatus;

			// A level 1 request always rebuilds both the CPS and Vitale assertions without looking
			// at cached files.
			if(isLevel1Assertion)
			{
				generationAssertionPS = true;
				generationAssertionVitale = true;
			}
	
			if ( ! isLevel1Assertion)
			{
				// MustRegenerateCpsAssertion throws when the CPS is absent, and returns false only
				// for an active or wrong-code status. Only then is the cached file loaded, and
				// chargerAncienneAssertionPS can still raise the flag.
				if ( ! this.MustRegenerateCpsAssertion())
				{
					chargerAncienneAssertionPS();
				}
			}
            // The provider is only bound to the CPS resource when a new CPS assertion will be
            // built, because the AssertionPS getter needs its certificate.
            if (generationAssertionPS)
            {
                if (psSignProv == null)
                    psSignProv = new PsSignatureProvider(isLevel1Assertion);
                if (psSignProv.InitializeSignatureProvider(this, cps_ressource) == false)
                {
                    throw new AssertionException("psSignProv.InitializeSignatureProvider erreur");
                }
            }

            // Must be stored before the Vitale tests below, which compare the live counter against
            // it.
            compteur_carte_vitale = compteur;

			if(utilise_une_assertion_vitale)
			{
                // At level 1 without Vitale-based signature, a card that is not ready makes the
                // whole call return false; with avecSignatureVitale the card is not tested.
                if (isLevel1Assertion)
                {                    
                    if (!avecSignatureVitale)
                    {
                        if (tester_carte_vitale(vitale_ressource, compteur_carte_vitale) != NFCReader.Statut_Lecteur.STATUT_PRET)
                        {
                            return false;
                        }
                    }
                }
                else
                {                    
                    // Outside level 1 this returns false only when the Vitale card is not ready,
                    // because MustRegenerateVitaleAssertion returns true whether it reuses or
                    // rebuilds.
                    if (!this.MustRegenerateVitaleAssertion())
                    {
                        return false;
                    }
                }
			}
			if(utilise_une_assertion_apcv)
			{
				// MustRegenerateAPCVAssertion has a single return, true, so this call mainly loads
				// the cached APCV file and sets generationAssertionAPCV.
				if ( ! this.MustRegenerateAPCVAssertion() )
				{
					return false;
				}
			}
			return true;
		}

        public void disposeSession()
        {
            // Does nothing when no provider was ever created.
            if (psSignProv != null)
            {
                psSignProv.disposeSession();
            }
        }
		#endregion

		#region propriétés
		/// <summary>
		/// Récupère la version de l'assembly AssertionFactory
		/// </summary>
		public static string Version
        {
            get
            {
                // Read from the assembly metadata of the assembly that contains AssertionFactory.
                return typeof(AssertionFactory).Assembly.GetName().Version.ToString();
            }
        }
        /// <summary>
        /// Durée de validité de l'assertion PS
        /// </summary>
        public double ValiditeAssertionPS { get; set; }

        /// <summary>
        /// Durée de validité de l'assertion Vitale
        /// </summary>
        public double ValiditeAssertionVitale { get; set; }
        #endregion

        #region méthodes privées de gestion des assertions

        /// <summary>
        /// Loads the cached CPS assertion and raises generationAssertionPS when the file is missing
        /// or unreadable, expired, too far in the future, or issued for another CPS.
        /// </summary>
        public void chargerAncienneAssertionPS()
        {
			string file = Application.StartupPath +"/TLSI/assertionPS.xml";
			if ( ! File.Exists(file) )
            {
                assertion = null;
            }
            else
            {
                try
                {               
                    assertion = XDocument.Load(Application.StartupPath +"/TLSI/assertionPS.xml");
                    
                }
                catch (System.Exception)
                {
                    assertion = null;                    
                }
            }
			if (assertion != null)
			{
				// The explicit cast throws when the root has no IssueInstant attribute, and that
				// exception is not caught here.
				tempsAssertionPS = (DateTime)assertion.Root.Attribute("IssueInstant");
				// diff is positive when IssueInstant lies in the future. The drift test reads the
				// Minutes and Hours components, not total time: 10 minutes ahead is kept, 45
				// minutes ahead or 1 h 10 ahead is rebuilt, and 20 minutes in the past gives -20
				// minutes and 0 hours, so it is kept.
				TimeSpan diff = tempsAssertionPS - DateTime.UtcNow;

                // purge l'ancienne assertion si plus de DELAI_VALIDITE_ASSERTION_PS (secondes)
				if (tempsAssertionPS.AddSeconds(ValiditeAssertionPS).CompareTo(DateTime.UtcNow) < 0)
					generationAssertionPS = true;
                //si le temps de l'assertion a dérivé de +30mn ou plus (dans le futur), on la régénère
                else if (!(diff.Minutes <= 30 && diff.Hours <= 0) || diff.Days > 0)
                {
                    generationAssertionPS = true;
                }
                else                
				{
					XNamespace ns = "urn:oasis:names:tc:SAML:2.0:assertion";
					// First throws when the document has no SAML Subject or NameID, so a malformed
					// cached file raises an exception instead of triggering a rebuild.
					XElement subject = assertion.Descendants(ns + "Subject").First();

                    // Ties the cached assertion to the current CPS: a different NameID forces a
                    // rebuild.
                    if (cps_id != subject.Descendants(ns + "NameID").First().Value)
                    {
                        generationAssertionPS = true;
                    }
                }
            }
            else
            {
                generationAssertionPS = true;
            }
        }

        /// <summary>
        /// Resets the CPS flag first. It then promotes the status to CPS_ACTIVE when the live
        /// session has an active PIN, because that overrides the status the caller passed in.
        /// </summary>
        public bool MustRegenerateCpsAssertion()
        {
            generationAssertionPS = false;

            if(psSignProv != null)
            {
                if (psSignProv.EtatSession == SessionStatus.PinActif)
                    this.cpsStatus = CPS_Status.CPS_ACTIVE;
            }

            if (this.cpsStatus == CPS_Status.CPS_NON_PRESENTE)
            { 
                // An absent CPS is treated as an error with code 666 rather than as a reason to
                // rebuild.
                throw new AssertionException("CPS non valide", 666);
            }else if(this.cpsStatus == CPS_Status.CPS_UNDEFINED || this.cpsStatus == CPS_Status.CPS_CHANGED)
            {
                generationAssertionPS = true;
            }
            else
            {
                // CPS_FALSE_CODE also reaches this branch, so a wrong PIN leads to reloading the
                // cached file instead of a rebuild.
                return false; // cpsStatus == CPS_ACTIVE
            }
            return true;
        }
                   
        /// <summary>
        /// Returns true without testing once PC/SC is in use, or when the stored counter is zero.
        /// Otherwise it requires presence state 1 and an unchanged counter, and it shows a message
        /// box before returning false.
        /// </summary>
        public bool TestCarteVitale_Standard(string resVitale, int ancien_compteur)
        {
			int retour;
			Int32 compteur = 0;
			Int32 etatPresence = 0; // valeur optionnelle
			Int32 etatTension = 0;  // valeur optionnelle
            try {
				retour = LireCompteurCarte(resVitale, 2, ref compteur, ref etatPresence, ref etatTension);				
            } catch (System.Exception) { compteur = NFCReader.compteurCarte; }
			if (!utilise_pcsc)
			{
				if (ancien_compteur == 0x00000000)
				{
					return true; // aucun patient sélectionné
				}
				if (etatPresence != 1)
				{
					MessageBox.Show("Erreur : la carte Vitale est absente\nLisez la carte Vitale et choisissez un patient" +
													 " etat presence = " + etatPresence.ToString());
					return false;
				}
				// For example, with 12 stored at patient selection and 13 after a re-read, the
				// message shows "(13 / 12)" and the test fails.
				if (compteur != ancien_compteur)
				{
					MessageBox.Show("Erreur : la carte Vitale a été relue après le choix du patient\n" +
									"Relisez la carte Vitale et choisissez un patient\n" +
									"(" + compteur.ToString() + " / " + ancien_compteur.ToString() + ")");
					return false;
				}
			}
			return true;
		}
        public bool MustRegenerateVitaleAssertion()
        {
            // Returns false only when the card is not ready; every other path returns true, and
            // the flag alone says whether a rebuild is needed.
            generationAssertionVitale = false;

            if (tester_carte_vitale(vitale_ressource, compteur_carte_vitale) == NFCReader.Statut_Lecteur.STATUT_PRET)
            {
                string file = Application.StartupPath + "/TLSI/assertionVitale.xml";
                if (!File.Exists(file))
                {
                    assertionVitale = null;
                }
                else
                {
                    try
                    {
                        assertionVitale = XDocument.Load(file);
                    }
                    catch (System.Exception)
                    {
                        assertionVitale = null;                        
                    }
                }
                if (assertionVitale != null)
                {
                    tempsAssertionVitale = (DateTime)assertionVitale.Root.Attribute("IssueInstant");

					// An IssueInstant in the future forces a rebuild. The expiry check below can
					// still reach the NameID comparison, but that cannot clear the flag.
					if (tempsAssertionVitale.CompareTo(DateTime.UtcNow) > 0)
						generationAssertionVitale = true;

					// purge l'ancienne assertion si plus de N secondes
					if (tempsAssertionVitale.AddSeconds(ValiditeAssertionVitale).CompareTo(DateTime.UtcNow) < 0)
						generationAssertionVitale = true;

						// vérifier que le NameId est l'ID de la carte Vitale
						// dans le cas contraire, il faut regénérer l'assertion                    
						else
					{
						XNamespace ns = "urn:oasis:names:tc:SAML:2.0:assertion";
						var subject = assertionVitale.Descendants(ns + "Subject").First();

						// The cached Vitale assertion must carry the current vitale_id as its
						// NameID.
						if (vitale_id != subject.Descendants(ns + "NameID").First().Value)
						{
							generationAssertionVitale = true;
						}
					}
				}
                else
                {
                    generationAssertionVitale = true;
                }
            }
            else
            {
                return false;
            }
			return true;
		}

		/// <summary>
		/// Same freshness rules as the Vitale assertion but without any card test. It uses the
		/// Vitale validity window and writes its issue time into tempsAssertionVitale, the field
		/// the Vitale check also uses.
		/// </summary>
		public bool MustRegenerateAPCVAssertion()
		{
			generationAssertionAPCV = false;
			string file = Application.StartupPath + "/TLSI/assertionAPCV.xml";
			if (!File.Exists(file))
			{
				assertionAPCV = null;
			}
			else
			{
				try
				{
					assertionAPCV = XDocument.Load(file);
				}
				catch (System.Exception)
				{
					assertionAPCV = null;
				}
			}
			if (assertionAPCV != null)
			{
				tempsAssertionVitale = (DateTime)assertionAPCV.Root.Attribute("IssueInstant");

				if (tempsAssertionVitale.CompareTo(DateTime.UtcNow) > 0)
					generationAssertionAPCV = true;

				// purge l'ancienne assertion si plus de N secondes
				if (tempsAssertionVitale.AddSeconds(ValiditeAssertionVitale).CompareTo(DateTime.UtcNow) < 0)
					generationAssertionAPCV = true;

				// vérifier que le NameId est l'ID de la carte Vitale
				// dans le cas contraire, il faut regénérer l'assertion                    
				else
				{
					XNamespace ns = "urn:oasis:names:tc:SAML:2.0:assertion";
					var subject = assertionAPCV.Descendants(ns + "Subject").First();

					// The APCV assertion is also matched against vitale_id.
					if (vitale_id != subject.Descendants(ns + "NameID").First().Value)
					{
						generationAssertionAPCV = true;
					}
				}
			}
			else
			{
				generationAssertionAPCV = true;
			}
			return true;
		}        
        #endregion
        /// <summary>
        /// Indique si la signature comporte des signatures vitale-based
        /// </summary>
        public bool avecSignatureVitale { get; set; }

        /// <summary>
        /// When set, these statements replace the default statement of newly built assertions only;
        /// cached documents keep what they were saved with.
        /// </summary>
        public SamlAttributeStatement AttributeStatementPS { get; set; }
        public SamlAttributeStatement AttributeStatementVitale { get; set; }
        public SamlAttributeStatement AttributeStatementAPCV { get; set; }
        #region propriétés d'assertion

        public XDocument AssertionPS
        {
            get
            {
                // Building needs psSignProv, which initialize_assertions only creates when this
                // flag is set at that time.
                if (generationAssertionPS == true)
                {
                    SamlAssertion saml_assertion = new SamlAssertion(psSignProv);
                    if (AttributeStatementPS != null) 
                        saml_assertion.AttributeStatement = AttributeStatementPS;
                    X509Certificate2 cert = psSignProv.Certificat;
                    string cardType = TLSi_AssertionLibrary2.cps.CpsUtil.getCardType(cert);

                    // The subject comes from the card certificate's subject, its card type from
                    // CpsUtil and its simple name; the issue time is the static UTC generation
                    // time.
                    assertion = saml_assertion.build(true, "urn:oasis:names:tc:SAML:1.1:nameid-format:X509SubjectName", cert.Subject, cardType, cert.GetNameInfo(X509NameType.SimpleName, false), tempsGenerationAdrUTC, false);
                    // Overwrites the cached file that chargerAncienneAssertionPS reads on the next
                    // non-level-1 call.
                    assertion.Save(Application.StartupPath +"/TLSI/assertionPS.xml");

                    // Records the local-time generation stamp, whereas the reload path reads
                    // IssueInstant from the file.
                    tempsAssertionPS = tempsGenerationAdr;
                    generationAssertionPS = false;

                }
                return assertion;
            }
        }

        public XDocument AssertionVitale
        {
            get
            {
                if (generationAssertionVitale == true)
                {
                    // With Vitale-based signature the getter returns null and leaves the flag set,
                    // so a later read after clearing avecSignatureVitale still builds the
                    // assertion.
                    if (avecSignatureVitale)
                    {                        
                        return null;
                    }
                    else
                    {
                        SamlAssertion saml_assertion = new SamlAssertion(null);
                        if (AttributeStatementVitale != null)
                            saml_assertion.AttributeStatement = AttributeStatementVitale;
                        // Built without a signing provider from cps_id and vitale_id; the last
                        // argument false separates it from the APCV build.
                        assertionVitale = saml_assertion.build(false, null, cps_id, "VITALE", vitale_id, tempsGenerationAdrUTC, false);
                        assertionVitale.Save(Application.StartupPath + "/TLSI/assertionVitale.xml");
                        generationAssertionVitale = false;
                    }
                }
                return assertionVitale;
            }
        }

        public XDocument AssertionAPCV
        {
            get
            {
                if (generationAssertionAPCV == true)
                {
                    // Same null-and-keep-flag behaviour as AssertionVitale when Vitale-based
                    // signature is on.
                    if (avecSignatureVitale)
                    {
                        return null;
                    }
                    else
                    {
                        SamlAssertion saml_assertion = new SamlAssertion(null);
                        if (AttributeStatementAPCV != null)
                            saml_assertion.AttributeStatement = AttributeStatementAPCV;
                        // Same inputs as the Vitale assertion except the last build argument,
                        // true, and it is saved to its own file.
                        assertionAPCV = saml_assertion.build(false, null, cps_id, "VITALE", vitale_id, tempsGenerationAdrUTC, true);
                        assertionAPCV.Save(Application.StartupPath + "/TLSI/assertionAPCV.xml");
                        generationAssertionAPCV = false;
                    }
                }
                return assertionAPCV;
            }
        }
        #endregion

        #region création d'une table d'entiers par des CPS

        public byte[] getValueFromAttributeSession(CryptokiClass classe, string label)
        {
            // Throws NullReferenceException when no provider has been created yet.
            return psSignProv.getValueFromAttributeSession(classe, label);
        }
        #endregion
        
    }
}

using System.Collections.Generic;
using CpsPkcs11;

namespace cryptoki {
	/// <summary>
	/// Classes d'objets PKCS #11 (CKO_*).
	/// </summary>
	public enum CryptokiClass : uint {
		CKO_DATA = 0,
		CKO_CERTIFICATE = 1,
		CKO_PUBLIC_KEY = 2,
		CKO_PRIVATE_KEY = 3,
		CKO_SECRET_KEY = 4
	}

	/// <summary>
	/// Accès à la librairie PKCS #11 de la CPS, initialisée une fois (C_Initialize).
	/// </summary>
	public class Cryptoki {
		private static Cryptoki instance;

		private Cryptoki() {
			Pkcs11.C_Initialize();
		}

		public static Cryptoki Instance {
			get {
				if (instance == null) instance = new Cryptoki();
				return instance;
			}
		}

		/// <summary>
		/// Termine la librairie (C_Finalize) : les sessions ouvertes sont perdues, le prochain
		/// Instance la réinitialise.
		/// </summary>
		public static void Terminer() {
			if (instance == null) return;
			Pkcs11.C_Finalize();
			instance = null;
		}

		public List<Slot_t> GetSlotList(bool tokenPresent) {
			uint[] ids;
			List<Slot_t> list = new List<Slot_t>();
			if (Pkcs11.C_GetSlotList(tokenPresent, out ids) != Pkcs11.CKR_OK) return list;
			foreach (uint id in ids) list.Add(new Slot_t(id));
			return list;
		}
	}
}

using CpsPkcs11;

namespace cryptoki {
	/// <summary>
	/// Session PKCS #11 ouverte sur le jeton d'un slot. Les méthodes rendent le code CKR_*.
	/// </summary>
	public class Session {
		public const uint CKR_OK = Pkcs11.CKR_OK;
		public const uint CKR_PIN_INCORRECT = Pkcs11.CKR_PIN_INCORRECT;

		private readonly uint handle;

		internal Session(uint handle) {
			this.handle = handle;
		}

		/// <summary>
		/// Vrai tant que la session est ouverte (jeton non retiré).
		/// </summary>
		public bool estOuverte() {
			uint state;
			return Pkcs11.C_GetSessionInfo(handle, out state) == Pkcs11.CKR_OK;
		}

		/// <summary>
		/// Vrai si la session est encore ouverte (jeton non retiré) et l'utilisateur connecté.
		/// </summary>
		public bool estConnecte() {
			uint state;
			return Pkcs11.C_GetSessionInfo(handle, out state) == Pkcs11.CKR_OK
				&& state == Pkcs11.CKS_RO_USER_FUNCTIONS;
		}

		public uint login(string pin) {
			return Pkcs11.C_Login(handle, pin);
		}

		public uint logout() {
			return Pkcs11.C_Logout(handle);
		}

		public uint close() {
			return Pkcs11.C_CloseSession(handle);
		}

		public byte[] getValue(CryptokiClass classe, string label) {
			byte[] value;
			Pkcs11.C_GetObjectValue(handle, (uint)classe, label, out value);
			return value;
		}

		/// <summary>
		/// Signature RSA SHA-256 PKCS #1 v1.5 par la clé privée du jeton ; null en cas d'échec.
		/// </summary>
		public byte[] sign(byte[] data) {
			byte[] signature;
			return Pkcs11.C_Sign(handle, data, out signature) == Pkcs11.CKR_OK ? signature : null;
		}
	}
}

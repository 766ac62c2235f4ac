/*
 * Certificate kind codes, stored as unsigned 32-bit values.
 */
namespace cryptoki.Internal {
	internal enum CK_CERTIFICATE_TYPE : uint {
		CKC_X_509 = 0,
		CKC_X_509_ATTR_CERT = 1,
		CKC_WTLS = 2,
		/// <summary>
		/// Only the high bit is set, leaving the lower codes for the standard kinds.
		/// </summary>
		CKC_VENDOR_DEFINED = 0x80000000
	}
}

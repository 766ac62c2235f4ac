/*
 * Holds a version number as major and minor parts, each one byte (0 to 255).
 */
namespace cryptoki.Internal {
	internal struct CK_VERSION {
		internal byte major;
		internal byte minor;
	}
}

using System;
using CpsPkcs11;

namespace cryptoki {
	/// <summary>
	/// Un slot PKCS #11 (un lecteur de carte).
	/// </summary>
	public class Slot_t {
		[Flags]
		public enum SlotFlag : uint {
			TokenPresent = 0x1,
			RemovableDevice = 0x2,
			HardwareSlot = 0x4
		}

		public struct SlotInfo {
			public string Description;
			public SlotFlag Flags;
		}

		public readonly uint Id;

		public Slot_t(uint id) {
			Id = id;
		}

		public SlotInfo getInformation() {
			string description;
			uint flags;
			SlotInfo info = new SlotInfo();
			if (Pkcs11.C_GetSlotInfo(Id, out description, out flags) == Pkcs11.CKR_OK) {
				info.Description = description.Trim();
				info.Flags = (SlotFlag)flags;
			} else {
				info.Description = "";
			}
			return info;
		}

		/// <summary>
		/// Ouvre une session sur le jeton du slot ; null si le jeton est absent.
		/// </summary>
		public Session openSession() {
			uint h;
			if (Pkcs11.C_OpenSession(Id, out h) != Pkcs11.CKR_OK) return null;
			return new Session(h);
		}
	}
}

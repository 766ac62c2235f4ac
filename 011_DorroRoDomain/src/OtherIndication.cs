/*
 * Wraps a native indication record and converts its fields on each read. The string getters return
 * native ANSI character pointers, which are copied into managed strings. The date getters return
 * seconds since the Unix epoch, and the id comes back unchanged. Dispose or the finalizer releases
 * the native handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class OtherIndication : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern IntPtr OtherIndication_getCode(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr OtherIndication_getDescription(int instance);
		[DllImport("dorroro.dll")]
		internal static extern long OtherIndication_getEndDate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int OtherIndication_getId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr OtherIndication_getInscription(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr OtherIndication_getName(int instance);
		[DllImport("dorroro.dll")]
		internal static extern long OtherIndication_getStartDate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr OtherIndication_getType(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void OtherIndication_release(int list);

		internal OtherIndication(int pointer) : base(pointer)
		{}

		~OtherIndication()
		{
			if(_pointer != 0)
			{
				OtherIndication_release(_pointer);
			}
		}

		public void Dispose()
		{
			OtherIndication_release(_pointer);
			_pointer = 0;
		}

		public String Code
		{
			// Marshal.PtrToStringAnsi returns null for a null pointer, so a missing code reads as
			// null rather than as an empty string.
			get { return Marshal.PtrToStringAnsi(OtherIndication_getCode(_pointer)); }
		}
		public String Description
		{
			get { return Marshal.PtrToStringAnsi(OtherIndication_getDescription(_pointer)); }
		}
		public DateTime EndDate
		{
			// The native value is read as whole seconds after 1970-01-01 UTC; for example, 86400
			// gives 1970-01-02 00:00 UTC. A value of 0 is taken to mean no date and gives
			// default(DateTime), not the epoch.
			get { long ticksSinceEpoch = OtherIndication_getEndDate(_pointer); return ticksSinceEpoch == 0 ? default(DateTime) : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(ticksSinceEpoch); }
		}
		public int Id
		{
			get { return OtherIndication_getId(_pointer); }
		}
		public String Inscription
		{
			get { return Marshal.PtrToStringAnsi(OtherIndication_getInscription(_pointer)); }
		}
		public String Name
		{
			get { return Marshal.PtrToStringAnsi(OtherIndication_getName(_pointer)); }
		}
		public DateTime StartDate
		{
			// Converted the same way as EndDate, with 0 mapped to default(DateTime).
			get { long ticksSinceEpoch = OtherIndication_getStartDate(_pointer); return ticksSinceEpoch == 0 ? default(DateTime) : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(ticksSinceEpoch); }
		}
		public String Type
		{
			get { return Marshal.PtrToStringAnsi(OtherIndication_getType(_pointer)); }
		}
	}
}

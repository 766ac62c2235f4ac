/*
 * Wraps a native composition record and reads each field on demand from dorroro.dll using the
 * handle in _pointer. Nothing is cached, so every property read is a fresh native call. Text
 * fields come back as native ANSI string pointers and are copied into managed strings, numeric
 * fields come back directly, and molecule and posology unit references come back as handles that
 * are wrapped in new objects, or give null when the handle is zero. Values exist for both the main
 * substance and a substituent. Dispose or the finalizer releases the handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Composition : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Composition_getExcipientType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Composition_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Composition_getMolecule(int instance);

        [DllImport("dorroro.dll")]
        internal static extern float Composition_getPerVolume(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Composition_getPerVolumePosologyUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Composition_getPerVolumeUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Composition_getRanking(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Composition_getSubstituentMolecule(int instance);

        [DllImport("dorroro.dll")]
        internal static extern float Composition_getSubstituentPerVolume(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Composition_getSubstituentPerVolumePosologyUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Composition_getSubstituentPerVolumeUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern SubstanceType Composition_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Composition_release(int list);

        internal Composition(int pointer) : base(pointer)
        {
        }

        ~Composition()
        {
            // Zero here means Dispose has already run and released the handle, so a second release
            // is skipped.
            if (_pointer != 0)
            {
                Composition_release(_pointer);
            }
        }

        public void Dispose()
        {
            Composition_release(_pointer);
            // Clearing the handle after release is what lets the finalizer's zero check skip a
            // second release.
            _pointer = 0;
        }


        public string ExcipientType
        {
            // Marshal.PtrToStringAnsi copies the native text into a new managed string and returns
            // null when the native call returns a null pointer.
            get { return Marshal.PtrToStringAnsi(Composition_getExcipientType(_pointer)); }
        }

        public int Id
        {
            get { return Composition_getId(_pointer); }
        }

        public Molecule Molecule
        {
            get
            {
                var ptr = Composition_getMolecule(_pointer);
                // Each read creates a new Molecule wrapper around the returned handle, so two
                // reads give two distinct objects. A zero handle yields null.
                return ptr == 0 ? null : new Molecule(ptr);
            }
        }

        public float PerVolume
        {
            get { return Composition_getPerVolume(_pointer); }
        }

        public PosologyUnit PerVolumePosologyUnit
        {
            get
            {
                var ptr = Composition_getPerVolumePosologyUnit(_pointer);
                return ptr == 0 ? null : new PosologyUnit(ptr);
            }
        }

        public string PerVolumeUnit
        {
            get { return Marshal.PtrToStringAnsi(Composition_getPerVolumeUnit(_pointer)); }
        }

        public string Ranking
        {
            get { return Marshal.PtrToStringAnsi(Composition_getRanking(_pointer)); }
        }

        public Molecule SubstituentMolecule
        {
            get
            {
                var ptr = Composition_getSubstituentMolecule(_pointer);
                // Applies the same zero-to-null rule as Molecule, but to the substituent's
                // molecule handle.
                return ptr == 0 ? null : new Molecule(ptr);
            }
        }

        public float SubstituentPerVolume
        {
            get { return Composition_getSubstituentPerVolume(_pointer); }
        }

        public PosologyUnit SubstituentPerVolumePosologyUnit
        {
            get
            {
                var ptr = Composition_getSubstituentPerVolumePosologyUnit(_pointer);
                return ptr == 0 ? null : new PosologyUnit(ptr);
            }
        }

        public string SubstituentPerVolumeUnit
        {
            get { return Marshal.PtrToStringAnsi(Composition_getSubstituentPerVolumeUnit(_pointer)); }
        }

        public SubstanceType Type
        {
            get { return Composition_getType(_pointer); }
        }
    }
}

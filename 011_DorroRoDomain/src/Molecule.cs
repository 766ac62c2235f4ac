/*
 * Wraps a native molecule, fetching its id and ANSI name from dorroro.dll each time a property is
 * read instead of caching them. Dispose returns the handle through the release export and sets it
 * to zero; the finalizer releases a handle only while it is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Molecule : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Molecule_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Molecule_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Molecule_release(int instance);

        internal Molecule(int pointer) : base(pointer)
        {
        }

        ~Molecule()
        {
            if (_pointer != 0)
            {
                Molecule_release(_pointer);
            }
        }

        public void Dispose()
        {
            Molecule_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return Molecule_getId(_pointer);
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Molecule_getName(_pointer));
            }
        }
    }
}

/*
 * Wraps a native reco record with an id, a name and a URL string, together with the native
 * RecoList that RecoService searches return. The strings are copied from native ANSI memory on
 * each read. The handle is freed by Dispose, which zeroes it, or by the finalizer while it is
 * still non-zero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Reco : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Reco_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Reco_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Reco_getUrlAsString(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Reco_release(int list);

        internal Reco(int pointer) : base(pointer)
        {
        }

        ~Reco()
        {
            // Skipped once Dispose has zeroed the handle, which avoids a double release.
            if (_pointer != 0)
            {
                Reco_release(_pointer);
            }
        }

        public void Dispose()
        {
            Reco_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return Reco_getId(_pointer);
            }
        }
        public string Name
        {
            get
            {
                // The result is null when the native pointer is zero.
                return Marshal.PtrToStringAnsi(Reco_getName(_pointer));
            }
        }
        public string UrlAsString
        {
            get
            {
                // Reads the URL stored on this record. RecoService.GetRecoUrl looks one up by id
                // instead and returns an empty string where this property returns null.
                return Marshal.PtrToStringAnsi(Reco_getUrlAsString(_pointer));
            }
        }
    }

    public class RecoList : AbstractDalverexList<Reco>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RecoList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int RecoList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void RecoList_release(int list);

        internal RecoList(int pointer) : base(pointer, RecoList_getItem, RecoList_getCount, RecoList_release)
        {
        }

        /// <summary>
        /// Turns a raw item handle into a Reco wrapper.
        /// </summary>
        internal override Reco GetInstance(int value)
        {
            return new Reco(value);
        }
    }
}

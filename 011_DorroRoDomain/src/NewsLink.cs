/*
 * Keeps a native news link handle; no fields are read here. Dispose releases the handle and sets
 * it to zero, so the finalizer's zero check prevents a second release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsLink : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void NewsLink_release(int instance);

        internal NewsLink(int pointer) : base(pointer)
        {
        }

        ~NewsLink()
        {
            if (_pointer != 0)
            {
                NewsLink_release(_pointer);
            }
        }

        public void Dispose()
        {
            NewsLink_release(_pointer);
            _pointer = 0;
        }
    }
}

/*
 * Wraps a native facet record behind an integer handle. Label and Name are copied as ANSI strings
 * on each read, and Values exposes the nested native list of facet values. Dispose releases the
 * handle and zeroes it, so the finalizer then skips release.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Internal;

namespace DorroRo.Domain
{
    public class AvailableFacetDto : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr AvailableFacetDto_getLabel(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr AvailableFacetDto_getName(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int AvailableFacetDto_getValues(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void AvailableFacetDto_release(int list);

        internal AvailableFacetDto(int pointer)
            : base(pointer) { }

        ~AvailableFacetDto()
        {
            if (_pointer != 0)
            {
                AvailableFacetDto_release(_pointer);
            }
        }

        public void Dispose()
        {
            AvailableFacetDto_release(_pointer);
            _pointer = 0;
        }

        public String Label
        {
            get
            {
                return Marshal.PtrToStringAnsi(AvailableFacetDto_getLabel(_pointer));
            }
        }

        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(AvailableFacetDto_getName(_pointer));
            }
        }

        public FacetValueDtoList Values
        {
            get
            {
                // The returned list handle is wrapped without the zero check the services use, so
                // Values always returns a FacetValueDtoList object, and each read builds a new
                // one.
                return new FacetValueDtoList(AvailableFacetDto_getValues(_pointer));
            }
        }

    }
}

/*
 * Holds a native facet value handle; no readable fields are exposed here. Its only job is to keep
 * the handle and release it, through Dispose or, if Dispose never ran, through the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class FacetValueDto : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void FacetValueDto_release(int instance);

        internal FacetValueDto(int pointer) : base(pointer)
        {
        }

        ~FacetValueDto()
        {
            if (_pointer != 0)
            {
                FacetValueDto_release(_pointer);
            }
        }

        public void Dispose()
        {
            FacetValueDto_release(_pointer);
            _pointer = 0;
        }
    }
}

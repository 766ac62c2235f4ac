/*
 * Holds the handle of a native company/company-type couple object and releases it from Dispose,
 * which zeroes it, or from the finalizer when the handle is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CompanyCompanyTypeCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CompanyCompanyTypeCouple_release(int instance);

        internal CompanyCompanyTypeCouple(int pointer) : base(pointer)
        {
        }

        ~CompanyCompanyTypeCouple()
        {
            if (_pointer != 0)
            {
                CompanyCompanyTypeCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            CompanyCompanyTypeCouple_release(_pointer);
            _pointer = 0;
        }
    }
}

/*
 * Searches Cisp entries by name through dorroro.dll, using the handle stored by GetInstance. A
 * native result of 0 becomes null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class CispService : AbstractDalverexService<CispService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int CispService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        internal override CispService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns null, not an empty list, when the native call returns 0.
        /// </summary>
        public CispList SearchByName(string name)
        {
            var p = CispService_searchByName(vapi, name);
            if (p != 0)
            {
                return new CispList(p);
            }
            return null;
        }
    }
}

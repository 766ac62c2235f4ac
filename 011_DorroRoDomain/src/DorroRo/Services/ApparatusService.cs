/*
 * Runs native apparatus searches through dorroro.dll on behalf of the vapi handle stored by
 * GetInstance. Every search passes that handle and its argument to a native call, and a zero
 * result becomes null. A non-zero result is wrapped as an Apparatus or ApparatusList. GetInstance
 * must run first, or the searches pass zero as the handle.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class ApparatusService : AbstractDalverexService<ApparatusService>
    {
        /// <summary>
        /// Set only by GetInstance and read by every search, so one service object serves one
        /// handle at a time.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int ApparatusService_searchById(int vapi, int apparatusId);
        [DllImport("dorroro.dll")]
        private static extern int ApparatusService_searchByProductId(int vapi, int productId);
        [DllImport("dorroro.dll")]
        private static extern int ApparatusService_searchBySideEffectId(int vapi, int sideEffectId);
        /// <summary>
        /// The name is marshalled as an ANSI string pointer, and a null C# string is passed as a
        /// null pointer.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int ApparatusService_searchBySideEffectName(int vapi, [MarshalAs(UnmanagedType.LPStr)] String name);

        internal override ApparatusService GetInstance(int vapi)
        {
            this.vapi = vapi;
            // Returns this same object, so a later call rebinds it to a new handle rather than
            // creating another service.
            return this;
        }

        public Apparatus SearchById(int apparatusId)
        {
            int apparatus = ApparatusService_searchById(vapi, apparatusId);
            return apparatus != 0 ? new Apparatus(apparatus) : null;
        }

        public ApparatusList SearchByProductId(int productId)
        {
            int apparatusList = ApparatusService_searchByProductId(vapi, productId);
            return apparatusList != 0 ? new ApparatusList(apparatusList) : null;
        }

        public Apparatus SearchBySideEffectId(int sideEffectId)
        {
            int apparatus = ApparatusService_searchBySideEffectId(vapi, sideEffectId);
            return apparatus != 0 ? new Apparatus(apparatus) : null;
        }

        public ApparatusList SearchBySideEffectName(String name)
        {
            int apparatusList = ApparatusService_searchBySideEffectName(vapi, name);
            return apparatusList != 0 ? new ApparatusList(apparatusList) : null;
        }
    }
}

/*
 * Looks up Lppr entries by id, name or pack id. Each method sends the handle stored by
 * GetInstance. SearchById returns one Lppr, while the name and pack searches return an LpprList. A
 * native result of 0 gives null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class LpprService : AbstractDalverexService<LpprService>
    {
        /// <summary>
        /// Set by GetInstance and passed first to every native call.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int LpprService_searchById(int vapi, int lpprId);

        [DllImport("dorroro.dll")]
        private static extern int LpprService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        private static extern int LpprService_searchByPackId(int vapi, int packId);

        internal override LpprService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns a single Lppr, or null when the native call returns 0.
        /// </summary>
        public Lppr SearchById(int lpprId)
        {
            var p = LpprService_searchById(vapi, lpprId);
            if (p != 0)
            {
                return new Lppr(p);
            }
            return null;
        }

        public LpprList SearchByName(string name)
        {
            var p = LpprService_searchByName(vapi, name);
            if (p != 0)
            {
                return new LpprList(p);
            }
            return null;
        }

        /// <summary>
        /// A pack can map to several entries, so this returns a list rather than one Lppr.
        /// </summary>
        public LpprList SearchByPackId(int packId)
        {
            var p = LpprService_searchByPackId(vapi, packId);
            if (p != 0)
            {
                return new LpprList(p);
            }
            return null;
        }
    }
}

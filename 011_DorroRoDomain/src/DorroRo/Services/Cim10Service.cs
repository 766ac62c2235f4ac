/*
 * Wraps five native lookups of Cim10 entries. GetRootNode returns a single node, and GetChildren
 * returns a list for a given id. The three Search methods look entries up by code, id or name. All
 * of them send the handle stored by GetInstance, map a native result of 0 to null, and otherwise
 * hand the integer to a Cim10 or Cim10List wrapper.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class Cim10Service : AbstractDalverexService<Cim10Service>
    {
        /// <summary>
        /// Set by GetInstance and passed first to every native call.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int Cim10Service_getChildren(int vapi, int cim10Id);

        [DllImport("dorroro.dll")]
        private static extern int Cim10Service_getRootNode(int vapi);

        /// <summary>
        /// LPStr marshals the managed string as a null-terminated ANSI copy, so characters outside
        /// the system ANSI code page may not reach the native search intact.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int Cim10Service_searchByCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string code);

        [DllImport("dorroro.dll")]
        private static extern int Cim10Service_searchById(int vapi, int cim10Id);

        [DllImport("dorroro.dll")]
        private static extern int Cim10Service_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        internal override Cim10Service GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// A null return means the native side gave 0, so callers must check for null before they
        /// enumerate the list.
        /// </summary>
        public Cim10List GetChildren(int cim10Id)
        {
            var p = Cim10Service_getChildren(vapi, cim10Id);
            if (p != 0)
            {
                return new Cim10List(p);
            }
            return null;
        }

        /// <summary>
        /// Needs no argument besides the stored handle, which makes this the usual entry point
        /// before walking down with GetChildren.
        /// </summary>
        public Cim10 GetRootNode()
        {
            var p = Cim10Service_getRootNode(vapi);
            if (p != 0)
            {
                return new Cim10(p);
            }
            return null;
        }

        public Cim10List SearchByCode(string code)
        {
            var p = Cim10Service_searchByCode(vapi, code);
            if (p != 0)
            {
                return new Cim10List(p);
            }
            return null;
        }

        /// <summary>
        /// Returns a single Cim10 rather than a list, unlike the code and name searches.
        /// </summary>
        public Cim10 SearchById(int cim10Id)
        {
            var p = Cim10Service_searchById(vapi, cim10Id);
            if (p != 0)
            {
                return new Cim10(p);
            }
            return null;
        }

        public Cim10List SearchByName(string name)
        {
            var p = Cim10Service_searchByName(vapi, name);
            if (p != 0)
            {
                return new Cim10List(p);
            }
            return null;
        }
    }
}

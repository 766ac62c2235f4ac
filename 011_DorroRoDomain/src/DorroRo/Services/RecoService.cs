/*
 * Exposes reco and reco domain lookups from the native dorroro library through one object bound to
 * an integer, vapi, which GetInstance stores and every native call receives as its first argument.
 * Each search follows the same path: call the native function, map a returned handle of 0 to null,
 * and otherwise wrap the handle in a Reco, RecoList, RecoDomain or RecoDomainList. Id collections
 * are copied into an int array and passed along with their length. GetRecoUrl is the one string
 * result; it is copied out of native memory and then freed through ProductLine.String_release.
 * GetInstance has to run before any search, because until then vapi holds its default of 0.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class RecoService : AbstractDalverexService<RecoService>
    {
        /// <summary>
        /// Set only by GetInstance and read by every method below.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Native entry points. Each takes vapi first and returns either an ANSI string pointer or
        /// an integer handle, and the methods below treat a handle of 0 as no result.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern IntPtr RecoService_getRecoUrl(int vapi, int recoId);

        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchAllDomains(int vapi);

        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchAllRecos(int vapi);

        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchAllRecosByProductIds(int vapi, int[] productIds, int nproductIds);

        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchByDomainIds(int vapi, int[] recoDomainIds, int nrecoDomainIds);

        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchById(int vapi, int recoId);

        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchByIndicationGroupIds(int vapi, int[] indicationGroupIds, int nindicationGroupIds);

        /// <summary>
        /// LPStr passes name to native code as a null-terminated ANSI copy of the managed string.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchDomainById(int vapi, int recoDomainId);

        [DllImport("dorroro.dll")]
        private static extern int RecoService_searchDomainByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        /// <summary>
        /// Stores vapi on this same object and returns it instead of creating a new one. A later
        /// call with another value therefore changes vapi for every holder of this reference.
        /// </summary>
        internal override RecoService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public string GetRecoUrl(int recoId)
        {
            IntPtr u = RecoService_getRecoUrl(vapi, recoId);
            string s;
            // A zero pointer yields an empty string rather than null, so callers of this method
            // never get null.
            if (u != IntPtr.Zero)
            {
                s = Marshal.PtrToStringAnsi(u) ?? "";
                // Called only after the text has been copied into s, because reading u after this
                // release would touch freed memory.
                ProductLine.String_release(u);
            }
            else
            {
                s = "";
            }
            return s;
        }
        public RecoDomainList SearchAllDomains()
        {
            int p = RecoService_searchAllDomains(vapi);
            // A 0 from native code means no result and becomes null, so callers must check for
            // null before using the list.
            if (p != 0)
            {
                return new RecoDomainList(p);
            }
            return null;
        }
        public RecoList SearchAllRecos()
        {
            int p = RecoService_searchAllRecos(vapi);
            if (p != 0)
            {
                return new RecoList(p);
            }
            return null;
        }
        public RecoList SearchAllRecosByProductIds(System.Collections.Generic.IEnumerable<int> productIds)
        {
            // The sequence is copied into an array so native code gets a contiguous buffer plus
            // its count. For example, ids {4, 9} become a two-element array with nproductIds = 2.
            // An empty sequence passes length 0, and a null one throws ArgumentNullException from
            // the List constructor before any native call.
            int[] a = new System.Collections.Generic.List < int >(productIds).ToArray(); int p; p = RecoService_searchAllRecosByProductIds(vapi, a, a.Length);
            if (p != 0)
            {
                return new RecoList(p);
            }
            return null;
        }
        public RecoList SearchByDomainIds(System.Collections.Generic.IEnumerable<int> recoDomainIds)
        {
            // Uses the same array conversion as SearchAllRecosByProductIds, here over domain ids.
            int[] a = new System.Collections.Generic.List < int >(recoDomainIds).ToArray(); int p; p = RecoService_searchByDomainIds(vapi, a, a.Length);
            if (p != 0)
            {
                return new RecoList(p);
            }
            return null;
        }
        public Reco SearchById(int recoId)
        {
            // Returns a single Reco, or null when native code returns 0 for this id.
            int p = RecoService_searchById(vapi, recoId);
            if (p != 0)
            {
                return new Reco(p);
            }
            return null;
        }
        public RecoList SearchByIndicationGroupIds(System.Collections.Generic.IEnumerable<int> indicationGroupIds)
        {
            // Uses the same conversion as above. A null sequence throws before native code is
            // reached.
            int[] a = new System.Collections.Generic.List < int >(indicationGroupIds).ToArray(); int p; p = RecoService_searchByIndicationGroupIds(vapi, a, a.Length);
            if (p != 0)
            {
                return new RecoList(p);
            }
            return null;
        }
        public RecoList SearchByName(string name)
        {
            int p = RecoService_searchByName(vapi, name);
            if (p != 0)
            {
                return new RecoList(p);
            }
            return null;
        }
        public RecoDomain SearchDomainById(int recoDomainId)
        {
            // Returns a single domain by id, whereas SearchDomainByName below returns a list.
            int p = RecoService_searchDomainById(vapi, recoDomainId);
            if (p != 0)
            {
                return new RecoDomain(p);
            }
            return null;
        }
        public RecoDomainList SearchDomainByName(string name)
        {
            // Returns a RecoDomainList rather than one RecoDomain, or null when native code
            // returns 0.
            int p = RecoService_searchDomainByName(vapi, name);
            if (p != 0)
            {
                return new RecoDomainList(p);
            }
            return null;
        }
    }
}

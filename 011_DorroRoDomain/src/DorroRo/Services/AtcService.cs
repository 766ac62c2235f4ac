/*
 * Runs native Atc lookups through dorroro.dll on behalf of the vapi handle stored by GetInstance.
 * Each method passes that handle and its arguments to one native call. A zero result becomes null,
 * and any other result is wrapped as an Atc, an AtcList or a PagedResultAtc. GetInstance must be
 * called first, because until then vapi is zero and every native call receives zero as its handle.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;
using DorroRo.Internal;

namespace DorroRo.Services
{
    public class AtcService : AbstractDalverexService<AtcService>
    {
        /// <summary>
        /// Shared by all lookups below and replaced each time GetInstance runs on this object.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int AtcService_findByProductId(int vapi, int productId);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_getAllAtcs(int vapi, int pageNumber, int pageSize);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_getChildren(int vapi, int atcId);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_getParent(int vapi, int atcId);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_getRootNode(int vapi);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_searchByCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] String code);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_searchById(int vapi, int atcId);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] String name);
        [DllImport("dorroro.dll")]
        private static extern int AtcService_searchByProductId(int vapi, int productId);

        internal override AtcService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public AtcList FindByProductId(int productId)
        {
            int atcList = AtcService_findByProductId(vapi, productId);
            // FindByProductId and SearchByProductId call two distinct native functions, and
            // nothing here maps one onto the other.
            return atcList != 0 ? new AtcList(atcList) : null;
        }

        public PagedResultAtc GetAllAtcs(int pageNumber, int pageSize)
        {
            // The page number and page size are passed through unchanged, with no range check
            // here. A zero handle from the native side gives null, not an empty page.
            int pagedResultAtc = AtcService_getAllAtcs(vapi, pageNumber, pageSize);
            return pagedResultAtc != 0 ? new PagedResultAtc(pagedResultAtc) : null;
        }

        public AtcList GetChildren(int atcId)
        {
            int atcList = AtcService_getChildren(vapi, atcId);
            return atcList != 0 ? new AtcList(atcList) : null;
        }

        public Atc GetParent(int atcId)
        {
            int atc = AtcService_getParent(vapi, atcId);
            // A zero handle, returned when the native call finds no parent, becomes null.
            return atc != 0 ? new Atc(atc) : null;
        }

        public Atc GetRootNode()
        {
            int atc = AtcService_getRootNode(vapi);
            // Needs no argument besides the service handle. It returns null when the native side
            // reports no root.
            return atc != 0 ? new Atc(atc) : null;
        }

        public AtcList SearchByCode(String code)
        {
            int atcList = AtcService_searchByCode(vapi, code);
            return atcList != 0 ? new AtcList(atcList) : null;
        }

        public AtcList SearchByCommonNameGroupId(int commonNameGroupId)
        {
            int atcList = AtcService_searchByCommonNameGroupId(vapi, commonNameGroupId);
            return atcList != 0 ? new AtcList(atcList) : null;
        }

        public Atc SearchById(int atcId)
        {
            int atc = AtcService_searchById(vapi, atcId);
            return atc != 0 ? new Atc(atc) : null;
        }

        public AtcList SearchByName(String name)
        {
            int atcList = AtcService_searchByName(vapi, name);
            return atcList != 0 ? new AtcList(atcList) : null;
        }

        public AtcList SearchByProductId(int productId)
        {
            int atcList = AtcService_searchByProductId(vapi, productId);
            return atcList != 0 ? new AtcList(atcList) : null;
        }
    }
}

/*
 * Finds CommonNameGroup records by id, name, pack id or product id. Each method sends the handle
 * set by GetInstance to a native call. The name search yields a CommonNameGroupList, and the other
 * three yield one CommonNameGroup. A native result of 0 becomes null in every case.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class CommonNameGroupService : AbstractDalverexService<CommonNameGroupService>
    {
        /// <summary>
        /// Stored by GetInstance and required by every native call, so set it first.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int CommonNameGroupService_searchById(int vapi, int commonNameGroupId);

        /// <summary>
        /// The name is marshalled as a null-terminated ANSI string.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int CommonNameGroupService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        private static extern int CommonNameGroupService_searchByPackId(int vapi, int packId);

        [DllImport("dorroro.dll")]
        private static extern int CommonNameGroupService_searchByProductId(int vapi, int productId);

        internal override CommonNameGroupService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public CommonNameGroup SearchById(int commonNameGroupId)
        {
            var p = CommonNameGroupService_searchById(vapi, commonNameGroupId);
            if (p != 0)
            {
                return new CommonNameGroup(p);
            }
            return null;
        }

        /// <summary>
        /// Only this search returns a list, because a name can match several groups.
        /// </summary>
        public CommonNameGroupList SearchByName(string name)
        {
            var p = CommonNameGroupService_searchByName(vapi, name);
            if (p != 0)
            {
                return new CommonNameGroupList(p);
            }
            return null;
        }

        /// <summary>
        /// Resolves a pack to a single group object. Null means the native call returned 0.
        /// </summary>
        public CommonNameGroup SearchByPackId(int packId)
        {
            var p = CommonNameGroupService_searchByPackId(vapi, packId);
            if (p != 0)
            {
                return new CommonNameGroup(p);
            }
            return null;
        }

        /// <summary>
        /// Like SearchByPackId, this yields at most one group per product id, and null when the
        /// native side returns 0.
        /// </summary>
        public CommonNameGroup SearchByProductId(int productId)
        {
            var p = CommonNameGroupService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new CommonNameGroup(p);
            }
            return null;
        }
    }
}

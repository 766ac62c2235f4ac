/*
 * Queries routes through dorroro.dll. GetInstance stores the handle and returns this same object.
 * Each query then passes that handle and wraps a nonzero native result, or returns null when the
 * result is 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class AdministrationRouteService : AbstractDalverexService<AdministrationRouteService>
    {
        /// <summary>
        /// Set by GetInstance and sent first in every native call, so GetInstance has to run before
        /// any query.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int AdministrationRouteService_getAllRoutes(int vapi, int pageNumber, int pageSize);

        [DllImport("dorroro.dll")]
        private static extern int AdministrationRouteService_searchByIds(int vapi, int[] routeIds, int nrouteIds);

        internal override AdministrationRouteService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public PagedResultRoute GetAllRoutes(int pageNumber, int pageSize)
        {
            var p = AdministrationRouteService_getAllRoutes(vapi, pageNumber, pageSize);
            if (p != 0)
            {
                return new PagedResultRoute(p);
            }
            return null;
        }

        public RouteList SearchByIds(IEnumerable<int> routeIds)
        {
            // Copied to an array so the native side gets a buffer plus its length. An empty
            // sequence sends length 0, and a null routeIds throws ArgumentNullException here,
            // before any native call.
            var __routeIds = new List<int>(routeIds).ToArray();
            var p = AdministrationRouteService_searchByIds(vapi, __routeIds, __routeIds.Length);
            if (p != 0)
            {
                return new RouteList(p);
            }
            return null;
        }
    }
}

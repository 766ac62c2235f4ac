/*
 * Fetches the database version information as a Versions wrapper, using the handle stored by
 * GetInstance. It returns null when the native call yields 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class DatabaseInfoService : AbstractDalverexService<DatabaseInfoService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int DatabaseInfoService_getAllVersions(int vapi);

        internal override DatabaseInfoService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Takes no query argument. The result depends only on the stored handle.
        /// </summary>
        public Versions GetAllVersions()
        {
            var p = DatabaseInfoService_getAllVersions(vapi);
            if (p != 0)
            {
                return new Versions(p);
            }
            return null;
        }
    }
}

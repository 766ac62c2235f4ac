/*
 * Finds molecules by allergy id, molecule id, name or product id. Each call sends the handle
 * stored by GetInstance. Only SearchById returns a single Molecule; the other three return a
 * MoleculeList. A native result of 0 becomes null throughout.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class MoleculeService : AbstractDalverexService<MoleculeService>
    {
        /// <summary>
        /// Stored by GetInstance, which has to run before any search.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int MoleculeService_searchByAllergyId(int vapi, int allergyId);

        [DllImport("dorroro.dll")]
        private static extern int MoleculeService_searchById(int vapi, int moleculeId);

        [DllImport("dorroro.dll")]
        private static extern int MoleculeService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        private static extern int MoleculeService_searchByProductId(int vapi, int productId);

        internal override MoleculeService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns every molecule the native side links to the allergy id as one list, or null when
        /// the call gives 0.
        /// </summary>
        public MoleculeList SearchByAllergyId(int allergyId)
        {
            var p = MoleculeService_searchByAllergyId(vapi, allergyId);
            if (p != 0)
            {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// The only search here that yields one object rather than a list.
        /// </summary>
        public Molecule SearchById(int moleculeId)
        {
            var p = MoleculeService_searchById(vapi, moleculeId);
            if (p != 0)
            {
                return new Molecule(p);
            }
            return null;
        }

        public MoleculeList SearchByName(string name)
        {
            var p = MoleculeService_searchByName(vapi, name);
            if (p != 0)
            {
                return new MoleculeList(p);
            }
            return null;
        }

        /// <summary>
        /// Returns a list because a product can contain several molecules. Null means the native
        /// result was 0.
        /// </summary>
        public MoleculeList SearchByProductId(int productId)
        {
            var p = MoleculeService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new MoleculeList(p);
            }
            return null;
        }
    }
}

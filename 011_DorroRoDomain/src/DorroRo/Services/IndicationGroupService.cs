/*
 * Exposes indication-group lookups backed by native functions in dorroro.dll. GetInstance stores
 * the vapi value, and every public search passes it as the first argument of its native call. Each
 * search converts its arguments for the native side and receives an int handle. A nonzero handle
 * is wrapped in an IndicationGroupList, an IndicationGroup or an IndicationGroupScoreList, and a
 * handle of 0 makes the method return null.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Common.Helpers;
using DorroRo.Core;
using DorroRo.Domain;


namespace DorroRo.Services
{
    public class IndicationGroupService: AbstractDalverexService<IndicationGroupService> 
    {
        /// <summary>
        /// Handle supplied through GetInstance. It stays 0 until GetInstance runs, and 0 is what
        /// every native call receives until then.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Sets the handle on this same object and returns it rather than a copy, so a later call
        /// replaces the handle used by every search on this instance.
        /// </summary>
        internal override IndicationGroupService GetInstance(int vapi)
        {
            this.vapi = vapi;

            return this;
        }

	
        /// <summary>
        /// Each import below takes vapi first and returns an int handle to a result, with 0
        /// standing for no result. The managed methods below rely on that 0 check.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_postIndexingHealthTerminologyByProductIds(int vapi, int[] productIds, int nproductIds);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_searchByCim10Id(int vapi, int cim10Id);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_searchByCispId(int vapi, int cispId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_searchById(int vapi, int indicationGroupId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_searchByIndicationId(int vapi, int indicationId);
	
        /// <summary>
        /// The name is marshalled as a null-terminated ANSI string, so characters outside the
        /// system ANSI code page may not survive the conversion.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_searchByProductId(int vapi, int productId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationGroupService_searchBySfmgId(int vapi, int sfmgId);
	

        
        
        

        
        
        
        
        
        
        
        /// <summary>
        /// Copies the ids into an array because the native function takes a raw array plus its
        /// length. A null sequence throws from the List constructor before any native call, and an
        /// empty one is sent as a zero-length array with count 0.
        /// </summary>
        public IndicationGroupScoreList PostIndexingHealthTerminologyByProductIds(IEnumerable<int> productIds)
        {
            int pointer;
            int[] productIds_ = new List<int>(productIds).ToArray();
            
            pointer = IndicationGroupService_postIndexingHealthTerminologyByProductIds(vapi, productIds_, productIds_.Length);
            // A 0 handle means no result, so callers get null instead of a wrapper around an empty
            // handle.
            if (pointer != 0)
            {
                return new IndicationGroupScoreList(pointer);
            }
            
            return null;
        }
        public IndicationGroupList SearchByCim10Id(int cim10Id)
        {
            int pointer;
            
            
            pointer = IndicationGroupService_searchByCim10Id(vapi, cim10Id);
            if (pointer != 0)
            {
                return new IndicationGroupList(pointer);
            }
            
            return null;
        }
        public IndicationGroupList SearchByCispId(int cispId)
        {
            int pointer;
            
            
            pointer = IndicationGroupService_searchByCispId(vapi, cispId);
            if (pointer != 0)
            {
                return new IndicationGroupList(pointer);
            }
            
            return null;
        }
        public IndicationGroupList SearchByCommonNameGroupId(int commonNameGroupId)
        {
            int pointer;
            
            
            pointer = IndicationGroupService_searchByCommonNameGroupId(vapi, commonNameGroupId);
            if (pointer != 0)
            {
                return new IndicationGroupList(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Unlike the other searches, this returns a single IndicationGroup rather than a list, and
        /// returns null when the native call gives back 0.
        /// </summary>
        public IndicationGroup SearchById(int indicationGroupId)
        {
            int pointer;
            
            
            pointer = IndicationGroupService_searchById(vapi, indicationGroupId);
            if (pointer != 0)
            {
                return new IndicationGroup(pointer);
            }
            
            return null;
        }
        public IndicationGroupList SearchByIndicationId(int indicationId)
        {
            int pointer;
            
            
            pointer = IndicationGroupService_searchByIndicationId(vapi, indicationId);
            if (pointer != 0)
            {
                return new IndicationGroupList(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Passes name unchanged; a null string reaches the native function as a null pointer.
        /// </summary>
        public IndicationGroupList SearchByName(string name)
        {
            int pointer;
            
            
            pointer = IndicationGroupService_searchByName(vapi, name);
            if (pointer != 0)
            {
                return new IndicationGroupList(pointer);
            }
            
            return null;
        }
        public IndicationGroupList SearchByProductId(int productId)
        {
            int pointer;
            
            
            pointer = IndicationGroupService_searchByProductId(vapi, productId);
            if (pointer != 0)
            {
                return new IndicationGroupList(pointer);
            }
            
            return null;
        }
        public IndicationGroupList SearchBySfmgId(int sfmgId)
        {
            int pointer;
            
            
            pointer = IndicationGroupService_searchBySfmgId(vapi, sfmgId);
            if (pointer != 0)
            {
                return new IndicationGroupList(pointer);
            }
            
            return null;
        }
        
    }
}

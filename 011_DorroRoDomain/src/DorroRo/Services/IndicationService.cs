/*
 * Exposes indication lookups over native functions in dorroro.dll, with every public method
 * following one pattern. It converts the arguments, calls the import with the stored vapi first,
 * and wraps a nonzero int handle in a domain object or returns null for 0. Sequence arguments,
 * either IndicationType filters or code strings, are copied into arrays and sent with their
 * length, since the native side receives only a pointer. Paged lookups forward pageNumber and
 * pageSize unchanged. Results range from single beans such as Indication to lists, typed groupings
 * and paged results.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Common.Helpers;
using DorroRo.Core;
using DorroRo.Domain;


namespace DorroRo.Services
{
    public class IndicationService: AbstractDalverexService<IndicationService> 
    {
        /// <summary>
        /// Handle set by GetInstance. It is 0 until then and is passed as the first argument of
        /// every native call.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Stores the handle on this instance and returns the same object, so every later search
        /// made through it uses that handle.
        /// </summary>
        internal override IndicationService GetInstance(int vapi)
        {
            this.vapi = vapi;

            return this;
        }

	
        /// <summary>
        /// Every import returns an int handle to a native result, with 0 meaning none. The public
        /// methods below turn nonzero handles into wrappers.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_getAllIndications(int vapi, int pageNumber, int pageSize);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);
	
        /// <summary>
        /// The types array is marshalled as a block of the enum's underlying values, and ntypes
        /// tells the native side how many there are.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByCommonNameGroupIdAndType(int vapi, int commonNameGroupId, IndicationType[] types, int ntypes);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchById(int vapi, int indicationId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByIndicationGroupId(int vapi, int indicationGroupId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByIndicationGroupIdAndType(int vapi, int indicationGroupId, IndicationType[] types, int ntypes);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByIndicationsGroupId(int vapi, int indicationsGroupId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByNameAndType(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name, IndicationType[] types, int ntypes);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByProductId(int vapi, int productId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchByProductIdAndType(int vapi, int productId, IndicationType[] types, int ntypes);
	
        /// <summary>
        /// codesLES is marshalled as an array of pointers to ANSI strings. ncodesLES carries the
        /// count because the native side receives no length with the pointer.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchIndicationLESByCodes(int vapi, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] string[] codesLES, int ncodesLES, int pageNumber, int pageSize);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchIndicationLESById(int vapi, int indicationLESId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchOtherIndicationById(int vapi, int otherIndicationId);
	
        [DllImport("dorroro.dll")]
        private static extern int IndicationService_searchOtherIndicationsByCodes(int vapi, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] string[] codes, int ncodes, int pageNumber, int pageSize);
	

        
        
        

        
        
        
        
        
        
        
        
        
        /// <summary>
        /// pageNumber and pageSize go straight to the native call with no range check here, so zero
        /// or negative values reach the native function as given.
        /// </summary>
        public PagedResultIndication GetAllIndications(int pageNumber, int pageSize)
        {
            int pointer;
            
            pointer = IndicationService_getAllIndications(vapi, pageNumber, pageSize);
            if (pointer != 0)
            {
                return new PagedResultIndication(pointer);
            }
            
            return null;
        }
        public CommonNameGroupIndicationList SearchByCommonNameGroupId(int commonNameGroupId)
        {
            int pointer;
            
            
            pointer = IndicationService_searchByCommonNameGroupId(vapi, commonNameGroupId);
            if (pointer != 0)
            {
                return new CommonNameGroupIndicationList(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Copies types into an array before the call. A null sequence throws from the List
        /// constructor, and an empty one is sent with count 0 rather than being skipped. The result
        /// is a single CommonNameGroupTypedIndication, not a list.
        /// </summary>
        public CommonNameGroupTypedIndication SearchByCommonNameGroupIdAndType(int commonNameGroupId, IEnumerable<IndicationType> types)
        {
            int pointer;
            IndicationType[] types_ = new List<IndicationType>(types).ToArray();
            
            pointer = IndicationService_searchByCommonNameGroupIdAndType(vapi, commonNameGroupId, types_, types_.Length);
            if (pointer != 0)
            {
                return new CommonNameGroupTypedIndication(pointer);
            }
            
            return null;
        }
        public Indication SearchById(int indicationId)
        {
            int pointer;
            
            
            pointer = IndicationService_searchById(vapi, indicationId);
            if (pointer != 0)
            {
                return new Indication(pointer);
            }
            
            return null;
        }
        public IndicationList SearchByIndicationGroupId(int indicationGroupId)
        {
            int pointer;
            
            
            pointer = IndicationService_searchByIndicationGroupId(vapi, indicationGroupId);
            if (pointer != 0)
            {
                return new IndicationList(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Same conversion as the other typed searches, but the result is wrapped as a
        /// TypedIndicationList.
        /// </summary>
        public TypedIndicationList SearchByIndicationGroupIdAndType(int indicationGroupId, IEnumerable<IndicationType> types)
        {
            int pointer;
            IndicationType[] types_ = new List<IndicationType>(types).ToArray();
            
            pointer = IndicationService_searchByIndicationGroupIdAndType(vapi, indicationGroupId, types_, types_.Length);
            if (pointer != 0)
            {
                return new TypedIndicationList(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Calls a separate import from SearchByIndicationGroupId (searchByIndicationsGroupId
        /// versus searchByIndicationGroupId). Both return IndicationList, so switching between them
        /// changes which native function runs, not the result type.
        /// </summary>
        public IndicationList SearchByIndicationsGroupId(int indicationsGroupId)
        {
            int pointer;
            
            
            pointer = IndicationService_searchByIndicationsGroupId(vapi, indicationsGroupId);
            if (pointer != 0)
            {
                return new IndicationList(pointer);
            }
            
            return null;
        }
        public IndicationList SearchByName(string name)
        {
            int pointer;
            
            
            pointer = IndicationService_searchByName(vapi, name);
            if (pointer != 0)
            {
                return new IndicationList(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Converts both arguments: name becomes an ANSI string, and types becomes an array sent
        /// with its count.
        /// </summary>
        public TypedIndicationList SearchByNameAndType(string name, IEnumerable<IndicationType> types)
        {
            int pointer;
            IndicationType[] types_ = new List<IndicationType>(types).ToArray();
            
            pointer = IndicationService_searchByNameAndType(vapi, name, types_, types_.Length);
            if (pointer != 0)
            {
                return new TypedIndicationList(pointer);
            }
            
            return null;
        }
        public IndicationList SearchByProductId(int productId)
        {
            int pointer;
            
            
            pointer = IndicationService_searchByProductId(vapi, productId);
            if (pointer != 0)
            {
                return new IndicationList(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Returns one ProductTypedIndication for the product and the requested types, or null on a
        /// 0 handle.
        /// </summary>
        public ProductTypedIndication SearchByProductIdAndType(int productId, IEnumerable<IndicationType> types)
        {
            int pointer;
            IndicationType[] types_ = new List<IndicationType>(types).ToArray();
            
            pointer = IndicationService_searchByProductIdAndType(vapi, productId, types_, types_.Length);
            if (pointer != 0)
            {
                return new ProductTypedIndication(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Example: codes {"A", "B"} with pageNumber 2 and pageSize 10 sends a two-element string
        /// array, count 2, then 2 and 10 unchanged. The handle is wrapped as
        /// PagedResultIndicationLes.
        /// </summary>
        public PagedResultIndicationLes SearchIndicationLESByCodes(IEnumerable<string> codesLES, int pageNumber, int pageSize)
        {
            int pointer;
            string[] codesLES_ = new List<string>(codesLES).ToArray();
            
            pointer = IndicationService_searchIndicationLESByCodes(vapi, codesLES_, codesLES_.Length, pageNumber, pageSize);
            if (pointer != 0)
            {
                return new PagedResultIndicationLes(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Single-item lookup that returns an IndicationLes bean, or null on a 0 handle.
        /// </summary>
        public IndicationLes SearchIndicationLESById(int indicationLESId)
        {
            int pointer;
            
            
            pointer = IndicationService_searchIndicationLESById(vapi, indicationLESId);
            if (pointer != 0)
            {
                return new IndicationLes(pointer);
            }
            
            return null;
        }
        public OtherIndication SearchOtherIndicationById(int otherIndicationId)
        {
            int pointer;
            
            
            pointer = IndicationService_searchOtherIndicationById(vapi, otherIndicationId);
            if (pointer != 0)
            {
                return new OtherIndication(pointer);
            }
            
            return null;
        }
        /// <summary>
        /// Mirrors SearchIndicationLESByCodes but calls the other-indication import and wraps the
        /// result in PagedResultOtherIndication.
        /// </summary>
        public PagedResultOtherIndication SearchOtherIndicationsByCodes(IEnumerable<string> codes, int pageNumber, int pageSize)
        {
            int pointer;
            string[] codes_ = new List<string>(codes).ToArray();
            
            pointer = IndicationService_searchOtherIndicationsByCodes(vapi, codes_, codes_.Length, pageNumber, pageSize);
            if (pointer != 0)
            {
                return new PagedResultOtherIndication(pointer);
            }
            
            return null;
        }
        
    }
}
